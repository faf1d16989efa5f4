using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFrameDome : IFrameVerticalLimits, IFrame, IFrameBounds
    {
        double VerticalAngle { get; set; }
    }
}
