using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFrameRing : IFrameVerticalLimits, IFrame, IFrameBounds
    {
        double StartVerticalAngle { get; set; }

        double StopVerticalAngle { get; set; }
    }
}
