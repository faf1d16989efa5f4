using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Utilities.Frame
{
    public interface IFramePolygonal : IFrameVerticalLimits, IFrame, IFrameBounds
    {
        ICollection<HaVaAngles> VertexList { get; set; }
    }
}
