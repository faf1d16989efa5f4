using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.StatusLight
{
    public interface IStatusLightConfiguration
    {
        int Brightness { get; set; }

        StatusLightState LightState { get; set; }

        StatusLightType LightType { get; }

        bool IsSupported(StatusLightState state);

        IEnumerable<StatusLightState> ListSupportedStatusLightStates();
    }
}
