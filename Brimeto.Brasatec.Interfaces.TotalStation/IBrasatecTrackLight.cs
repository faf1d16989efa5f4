using Brimeto.Brasatec.Interfaces;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecTrackLight : IBrasatecInterface
    {
        IAsyncResult BeginGetTrackLightState(AsyncCallback callback);

        IAsyncResult BeginGetTrackLightState(AsyncCallback callback, Object state);

        IAsyncResult BeginSetTrackLightState(TrackLightState trackLightState, AsyncCallback callback);

        IAsyncResult BeginSetTrackLightState(TrackLightState trackLightState, AsyncCallback callback, Object state);

        TrackLightState EndGetTrackLightState(IAsyncResult asyncResult);

        void EndSetTrackLightState(IAsyncResult asyncResult);

        TrackLightState GetTrackLightState();

        bool IsSupported(TrackLightState state);

        IEnumerable<TrackLightState> ListSupportedTrackLightStates();

        void SetTrackLightState(TrackLightState state);
    }
}
