using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFrameVerticalLimits
    {
        double VerticalLimitMax { get; }

        double VerticalLimitMin { get; }
    }
}
