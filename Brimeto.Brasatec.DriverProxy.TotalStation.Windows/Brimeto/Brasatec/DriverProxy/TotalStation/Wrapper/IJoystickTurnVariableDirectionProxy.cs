/*
 * Wraps a native joystick turn whose horizontal and vertical speeds are set separately, with the
 * maximum speed read from native code. The class derives from IJoystickTurnProxy, which holds the
 * ownership flag it shares. Each getter and setter calls NativeBindings and then rethrows any
 * exception the native side left pending. Instances come from
 * IJoystickTurnProxy.getJoystickTurnVariableDirection or are built internally.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IJoystickTurnVariableDirectionProxy : IJoystickTurnProxy {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// The base stores the upcast pointer and ownership, while this class keeps the original
        /// cPtr for its own native calls and its delete.
        /// </summary>
        internal IJoystickTurnVariableDirectionProxy(nint cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IJoystickTurnVariableDirectionProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IJoystickTurnVariableDirectionProxy() {
            Dispose();
        }
        public override void Dispose() {
             lock (this) {
                 // Because swigCMemOwn is cleared before base.Dispose, the base sees the object as
                 // not owned and skips its delete, so only this type's delete function frees the
                 // native object.
                 if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                     swigCMemOwn = false;
                     global::TotalStationCalibration.NativeBindings.CSharp_delete_IJoystickTurnVariableDirectionProxy(swigCPtr);
                 }
                 swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                 System.GC.SuppressFinalize((object)this);
                 base.Dispose();
             }
        }
        public override bool Equals(object obj) {
            // Equal only when the other object is of this type and holds the same native address.
            bool b = ((object)(obj as IJoystickTurnVariableDirectionProxy)) != null && ((IJoystickTurnVariableDirectionProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            // Truncating the address to int means distinct addresses can share a hash, while equal
            // wrappers always share one.
            return (int)(swigCPtr.Handle.ToInt64());
        }
        public virtual double getHorizontalSpeed() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_getHorizontalSpeed(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual void setHorizontalSpeed(double speed) {
            // The horizontal speed is passed unchanged. A native rejection surfaces only through
            // the pending-exception check that follows.
            global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_setHorizontalSpeed(swigCPtr, speed);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        public virtual double getVerticalSpeed() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_getVerticalSpeed(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual void setVerticalSpeed(double speed) {
            // Same pattern as setHorizontalSpeed, for the vertical axis.
            global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_setVerticalSpeed(swigCPtr, speed);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        public virtual double getMaximumSpeed() {
            // Each call queries native code again, so the value reflects the native object's
            // current state.
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnVariableDirectionProxy_getMaximumSpeed(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
    }
}
