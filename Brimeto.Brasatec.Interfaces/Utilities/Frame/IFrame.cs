using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFrame
    {
        FrameType FrameType { get; }

        bool Equals(IFrame other);
    }
}
