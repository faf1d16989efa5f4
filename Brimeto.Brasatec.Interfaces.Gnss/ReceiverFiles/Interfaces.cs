using System;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles
{
    public interface ILogFileInfo : ILogInfo
    {
        IReceiverFileInfo ReceiverFileInfo { get; }
    }

    public interface IReceiverFileInfo
    {
        string FileName { get; set; }
        DateTime Created { get; set; }
        uint Size { get; set; }
    }
}
