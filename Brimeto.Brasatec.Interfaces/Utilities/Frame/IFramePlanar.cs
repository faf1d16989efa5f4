using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFramePlanar : IFramePolygonal, IFrameVerticalLimits, IFrame
    {
    }
}
