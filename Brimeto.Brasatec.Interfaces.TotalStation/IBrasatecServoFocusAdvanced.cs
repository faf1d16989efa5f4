using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecServoFocusAdvanced : IBrasatecInterface
    {
        ServoFocusState ServoFocusState { get; }

        IAsyncResult BeginGetParameter(ServoFocusParameterType parameter, AsyncCallback callback);

        IAsyncResult BeginGetParameter(ServoFocusParameterType parameter, AsyncCallback callback, object state);

        IAsyncResult BeginSetParameter(IServoFocusAdvancedParameter parameter, AsyncCallback callback);

        IAsyncResult BeginSetParameter(IServoFocusAdvancedParameter parameter, AsyncCallback callback, object state);

        IServoFocusAdvancedParameter CreateParameter(ServoFocusParameterType servoFocusParameterType);

        IServoFocusAdvancedParameter EndGetParameter(IAsyncResult asyncResult);

        void EndSetParameter(IAsyncResult asyncResult);

        IServoFocusAdvancedParameter GetParameter(ServoFocusParameterType parameter);

        bool IsSupported(ServoFocusParameterType servoFocusParameterType);

        IEnumerable<ServoFocusParameterType> ListSupportedParameterTypes();

        void SetParameter(IServoFocusAdvancedParameter parameter);

        event EventHandler<ServoFocusChangedEventArgs> ServoFocusChanged;

        event EventHandler<ServoFocusStateChangedEventArgs> ServoFocusStateChanged;
    }
}
