using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Joystick
{
    /// <summary>
    /// Abstract base class for BRASATEC joystick instruments
    /// </summary>
    public abstract class BrasatecJoystickBase :
        IBrasatecJoystick, Brimeto.Brasatec.IBrasatecInterface
    {
        /// <summary>
        /// Starts as NotSupported, and the field is set directly so no TurningStateChanged event is
        /// raised during construction.
        /// </summary>
        protected BrasatecJoystickBase() {
            this.turnstate = TurningState.NotSupported;
        }

        /// <summary>
        /// Get a list of all the directions that can be turned with this instrument (ie drive left, drive forward etc)
        /// </summary>
        /// <returns></returns>
        public abstract IEnumerable<JoystickTurnType> ListSupportedTurnTypes();

        /// <summary>
        /// Create a turn driver object for turning the joystick
        /// </summary>
        /// <param name="turnType"></param>
        public abstract IJoystickTurn CreateTurn(JoystickTurnType turnType);
        
        /// <summary>
        /// Force the joystick to stop turning, if you see a "stop" command
        /// in your API, send it now.
        /// </summary>
        public abstract void StopJoystick();

        /// <summary>
        /// Send the joystick command to the instrument
        /// </summary>
        /// <param name="turn">this tells the control how the instrument should turn</param>
        public abstract void StartJoystick(IJoystickTurn turn);

        public virtual event EventHandler<TurningStateChangedEventArgs> TurningStateChanged;

        TurningState turnstate;

        public virtual TurningState TurningState
        {
            get { return this.turnstate; }
            protected set
            {
                // Every assignment raises the event, even when the value is unchanged, and the
                // field is written before handlers run so they read the new state.
                this.turnstate = value;
                OnTurningStateChanged(this, new TurningStateChangedEventArgs(value));
            }             
        }

        private void OnTurningStateChanged(object sender, TurningStateChangedEventArgs e)
        {
            // Copying the delegate first means a handler removed between the check and the call
            // cannot cause a null invocation.
            EventHandler<TurningStateChangedEventArgs> handler = this.TurningStateChanged;
            if (null != handler) handler(sender, e);
        }

        /// <summary>
        /// Returns true if the instrument can turn in a specific direction (for example a Theodolite has a different kind of 
        /// joystick turn than a Primary/Secondary machine)
        /// </summary>
        /// <param name="type"></param>
        /// <returns></returns>
        public virtual bool IsSupported(JoystickTurnType type) {
            // Rebuilds the supported list on each call, so it always reflects the current
            // override.
            return ListSupportedTurnTypes().Contains(type);
        }

        #region Async methods
        /// <summary>
        /// StartJoystick runs through AsyncHelper, and EndStartJoystick must be called with the
        /// returned result to complete the call.
        /// </summary>
        public virtual IAsyncResult BeginStartJoystick(IJoystickTurn turn, AsyncCallback callback, object state) { 
            return AsyncHelper.BeginMethod<IJoystickTurn>(StartJoystick, turn, callback, state);
        }

        /// <summary>
        /// Convenience overload with a null state object.
        /// </summary>
        public virtual IAsyncResult BeginStartJoystick(IJoystickTurn turn, AsyncCallback callback) {
            return BeginStartJoystick(turn, callback, null);
        }

        public virtual void EndStartJoystick(IAsyncResult asyncResult) { 
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Same pattern as BeginStartJoystick, with StopJoystick taking no turn argument.
        /// </summary>
        public virtual IAsyncResult BeginStopJoystick(AsyncCallback callback, object state) {
            return AsyncHelper.BeginMethod(StopJoystick, callback, state);
        }

        public virtual IAsyncResult BeginStopJoystick(AsyncCallback callback) {
            return BeginStopJoystick(callback, null);
        }

        public virtual void EndStopJoystick(IAsyncResult asyncResult) { 
            AsyncHelper.EndMethod(asyncResult);
        }
        #endregion

        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get { return Brimeto.Brasatec.Interfaces.InterfaceType.Joystick; }
        }

        // These methods are here to make it easier to write joystick drivers. 
        // The specific joystick drivers only need to override StartJoystick and StopJoystick
        protected static void MapJoystickTurnToDirection(IJoystickTurn turn, bool isOnFace1, out double horSpeed, out double verSpeed)
        {
            switch (turn.Type)
            {
                case JoystickTurnType.PresetDirection:
                    {
                        // The cast throws InvalidCastException if Type says PresetDirection but
                        // the object does not implement the preset interface.
                        var direction = (IJoystickTurnPresetDirection)turn;
                        MapPresetToDirection(direction.Preset, isOnFace1, out horSpeed, out verSpeed);
                        // The preset gives unit components of -1, 0 or 1, so Speed scales both
                        // axes alike. For example, UpRight at Speed 0.5 on face 1 gives -0.5 and
                        // 0.5.
                        horSpeed = horSpeed * direction.Speed;
                        verSpeed = verSpeed * direction.Speed;
                    }


                    break;

                // Variable speeds are passed through as given, with no face flip and no scaling,
                // unlike presets.
                case JoystickTurnType.VariableDirection:
                    var speed = (IJoystickTurnVariableDirection)turn;
                    horSpeed = speed.HorizontalSpeed;
                    verSpeed = speed.VerticalSpeed;
                    break;
                // Turn types this method does not map yield zero on both axes rather than
                // throwing.
                default:
                    horSpeed = 0;
                    verSpeed = 0;
                    break;
            }
        }

        private static void MapPresetToDirection(DirectionPreset preset, bool isOnFace1, out double horSpeed, out double verSpeed)
        {
            switch (preset)
            {
                case DirectionPreset.Down:
                    horSpeed = 0;
                    verSpeed = -1;
                    break;
                case DirectionPreset.DownLeft:
                    // Left is positive horizontal speed and right is negative, so every
                    // left-leaning preset uses 1.
                    horSpeed = 1;
                    verSpeed = -1;
                    break;
                case DirectionPreset.Left: // Horizontal L
                    horSpeed = 1;
                    verSpeed = 0;
                    break;
                case DirectionPreset.UpLeft:
                    horSpeed = 1;
                    verSpeed = 1;
                    break;
                case DirectionPreset.Up:
                    horSpeed = 0;
                    verSpeed = 1;
                    break;
                case DirectionPreset.UpRight:
                    horSpeed = -1;
                    verSpeed = 1;
                    break;
                case DirectionPreset.Right:
                    horSpeed = -1;
                    verSpeed = 0;
                    break;
                case DirectionPreset.DownRight:
                    horSpeed = -1;
                    verSpeed = -1;
                    break;
                // An undefined enum value cannot be mapped, so it throws instead of returning a
                // speed.
                default:
                    throw new ArgumentOutOfRangeException("preset");
            }

            // On face 2 the telescope is flipped, so the vertical sign is inverted to keep "Up"
            // moving the view up; horizontal is unchanged. For example, UpLeft gives 1,1 on face 1
            // and 1,-1 on face 2.
            if (!isOnFace1) verSpeed = verSpeed * -1;
        }
    }
}
