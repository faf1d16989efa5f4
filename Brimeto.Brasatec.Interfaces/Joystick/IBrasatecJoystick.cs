using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Joystick
{
    public interface IBrasatecJoystick : IBrasatecInterface
    {
        TurningState TurningState { get; }

        IAsyncResult BeginStartJoystick(IJoystickTurn turn, AsyncCallback callback);

        IAsyncResult BeginStartJoystick(IJoystickTurn turn, AsyncCallback callback, object state);

        IAsyncResult BeginStopJoystick(AsyncCallback callback);

        IAsyncResult BeginStopJoystick(AsyncCallback callback, object state);

        IJoystickTurn CreateTurn(JoystickTurnType turnType);

        void EndStartJoystick(IAsyncResult asyncResult);

        void EndStopJoystick(IAsyncResult asyncResult);

        bool IsSupported(JoystickTurnType type);

        IEnumerable<JoystickTurnType> ListSupportedTurnTypes();

        void StartJoystick(IJoystickTurn turn);

        void StopJoystick();

        event EventHandler<TurningStateChangedEventArgs> TurningStateChanged;
    }
}
