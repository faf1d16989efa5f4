using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    public interface IBrasatecServo : IBrasatecInterface
    {
        TurnToState TurnToState { get; }

        IAsyncResult BeginCancelTurnTo(AsyncCallback callback);

        IAsyncResult BeginCancelTurnTo(AsyncCallback callback, object state);

        IAsyncResult BeginTurnTo(ITurnToParameter parameter, AsyncCallback callback);

        IAsyncResult BeginTurnTo(TurnToSettings settings, AsyncCallback callback);

        IAsyncResult BeginTurnTo(ITurnToParameter parameter, AsyncCallback callback, object state);

        IAsyncResult BeginTurnTo(TurnToSettings settings, AsyncCallback callback, object state);

        void CancelTurnTo();

        ITurnToFeature CreateTurnToFeature(TurnToFeatureType turnToFeatureType);

        ITurnToParameter CreateTurnToParameter(TurnToParameterType turnToParameterType);

        void EndCancelTurnTo(IAsyncResult asyncResult);

        void EndTurnTo(IAsyncResult asyncResult);

        bool IsSupported(TurnToParameterType turnToParameterType);

        bool IsSupported(TurnToParameterType turnToParameterType, TurnToFeatureType turnTofeaturetype);

        IEnumerable<TurnToFeatureType> ListSupportedTurnToFeatureTypes(TurnToParameterType turnToParameterType);

        IEnumerable<TurnToParameterType> ListSupportedTurnToParameterTypes();

        void TurnTo(ITurnToParameter parameter);

        void TurnTo(TurnToSettings turnToSettings);

        event EventHandler<TurnToStateChangedEventArgs> TurnToStateChanged;
    }
}
