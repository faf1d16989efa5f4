/*
 * Wraps a native joystick turn that moves along a preset direction at a settable speed, with the
 * maximum speed read from native code. The class derives from IJoystickTurnProxy and shares its
 * ownership flag. Getters and setters call NativeBindings and then rethrow any exception the
 * native side left pending. Instances come from IJoystickTurnProxy.getJoystickTurnPresetDirection
 * or are built internally.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IJoystickTurnPresetDirectionProxy : IJoystickTurnProxy {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// IJoystickTurnProxy stores the upcast pointer and the ownership flag, and this class
        /// keeps the original cPtr for its own native calls.
        /// </summary>
        internal IJoystickTurnPresetDirectionProxy(nint cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IJoystickTurnPresetDirectionProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IJoystickTurnPresetDirectionProxy() {
            Dispose();
        }
        public override void Dispose() {
            lock (this) {
                // Ownership is cleared before base.Dispose runs. Because swigCMemOwn is the field
                // shared with IJoystickTurnProxy, the base then skips its own delete, so the
                // native object is deleted once, through this type's delete function.
                if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                    swigCMemOwn = false;
                    global::TotalStationCalibration.NativeBindings.CSharp_delete_IJoystickTurnPresetDirectionProxy(swigCPtr);
                }
                swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                System.GC.SuppressFinalize((object)this);
                base.Dispose();
            }
        }
        public override bool Equals(object obj) {
            bool b = ((object)(obj as IJoystickTurnPresetDirectionProxy)) != null && ((IJoystickTurnPresetDirectionProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            return (int)(swigCPtr.Handle.ToInt64());
        }
        public virtual DirectionPresetProxy getDirectionPreset() {
            int r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_getDirectionPreset(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            // The native int is cast straight to the enum without validation, so a value with no
            // named member still comes back as a DirectionPresetProxy.
            return (DirectionPresetProxy)r;
        }
        public virtual void setDirectionPreset(DirectionPresetProxy directionPreset) {
            // The enum is passed as its underlying int. Any exception the native side raises is
            // thrown right after the call, so the caller learns the setter failed.
            global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_setDirectionPreset(swigCPtr, (int)directionPreset);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        public virtual double getSpeed() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_getSpeed(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual void setSpeed(double speed) {
            // speed goes to native code as given. Any rejection shows up only as a pending native
            // exception that is rethrown below.
            global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_setSpeed(swigCPtr, speed);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        public virtual double getMaximumSpeed() {
            // Read from native code on every call, not cached.
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnPresetDirectionProxy_getMaximumSpeed(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
    }
}
