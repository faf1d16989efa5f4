using Brimeto.Brasatec.Interfaces.Vision;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public interface ICaptureParameterWhiteBalance : ICaptureParameter
    {
        WhiteBalanceType WhiteBalanceType { get; set; }

        bool IsSupported(WhiteBalanceType whiteBalanceType);

        IEnumerable<WhiteBalanceType> ListSupportedWhiteBalanceTypes();
    }
}
