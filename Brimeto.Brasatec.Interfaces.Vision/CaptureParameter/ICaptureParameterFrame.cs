using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Brasatec.Interfaces.Vision;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterFrame : ICaptureParameter
    {
        IFrame Frame { get; set; }

        IFrame CreateFrame(FrameType frameType);

        IEnumerable<FrameType> ListAllFrameTypes();
    }
}
