using System;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    public interface IServoFocusAdvancedParameterFocusMode : IServoFocusAdvancedParameter
    {
        Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.FocusMode Mode { get; set; }

        bool IsSupported(FocusMode focusMode);

        System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.FocusMode> ListSupportedFocusModes();
    }
}
