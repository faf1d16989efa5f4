using System;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Files
{
    /// <summary>
    /// Provides a simple implementation of the IReceiverFileInfo interface.
    /// </summary>
    public class ReceiverFileInfo : IReceiverFileInfo
    {

        #region IReceiverFileInfo Members

        /// <summary>
        /// This is the file name.
        /// </summary>
        public string FileName { get; set; }

        /// <summary>
        /// This is the date the file was created.
        /// </summary>
        public DateTime Created { get; set; }

        /// <summary>
        /// This is the file size in bytes.
        /// </summary>
        public uint Size { get; set; }

        #endregion IReceiverFileInfo Members

    }
}
