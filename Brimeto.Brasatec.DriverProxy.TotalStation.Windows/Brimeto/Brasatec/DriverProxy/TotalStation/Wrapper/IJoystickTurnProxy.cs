/*
 * Root wrapper for a native joystick turn. It owns the handle, the ownership flag shared by its
 * subclasses, and the turn type. Two static helpers view a turn as its variable-direction or
 * preset-direction form; each returns null when the native call gives a zero pointer, and a
 * non-owning wrapper otherwise. Each native call is followed by a check that rethrows a pending
 * native exception.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IJoystickTurnProxy : System.IDisposable {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// Protected so subclasses clear it in their own Dispose before calling this one, which
        /// keeps the native object from being deleted twice.
        /// </summary>
        protected bool swigCMemOwn;
        internal IJoystickTurnProxy(nint cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            // The HandleRef names this wrapper as well, so the wrapper stays reachable while a
            // native call that uses the handle is running.
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IJoystickTurnProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IJoystickTurnProxy() {
            Dispose();
        }
        public virtual void Dispose() {
            lock (this) {
                // The delete runs only for a non-zero, owned handle. Clearing the flag first makes
                // a repeated Dispose a no-op apart from zeroing the handle.
                if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                    swigCMemOwn = false;
                    global::TotalStationCalibration.NativeBindings.CSharp_delete_IJoystickTurnProxy(swigCPtr);
                }
                swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                // Suppressing finalization after an explicit Dispose stops the finalizer from
                // calling Dispose a second time.
                System.GC.SuppressFinalize((object)this);
            }
        }
        public override bool Equals(object obj) {
            bool b = ((object)(obj as IJoystickTurnProxy)) != null && ((IJoystickTurnProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            return (int)(swigCPtr.Handle.ToInt64());
        }
        public virtual JoystickTurnTypeProxy getJoystickTurnType() {
            int r = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnProxy_getJoystickTurnType(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            // The int from native code is cast to the enum unchecked.
            return (JoystickTurnTypeProxy)r;
        }
        public static IJoystickTurnVariableDirectionProxy getJoystickTurnVariableDirection(IJoystickTurnProxy iObj) {
            // A null iObj becomes a zero handle through GetHandleRef. The returned wrapper is
            // created with ownership false, so disposing it leaves the native object to whoever
            // owns iObj.
            nint cPtr = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnProxy_getJoystickTurnVariableDirection(GetHandleRef(iObj));
            IJoystickTurnVariableDirectionProxy ret = (cPtr == System.IntPtr.Zero) ? null : new IJoystickTurnVariableDirectionProxy(cPtr, false);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        public static IJoystickTurnPresetDirectionProxy getJoystickTurnPresetDirection(IJoystickTurnProxy iObj) {
            nint cPtr = global::TotalStationCalibration.NativeBindings.CSharp_IJoystickTurnProxy_getJoystickTurnPresetDirection(GetHandleRef(iObj));
            // Works like getJoystickTurnVariableDirection: a zero pointer gives null, and anything
            // else gives a non-owning wrapper.
            IJoystickTurnPresetDirectionProxy ret = (cPtr == System.IntPtr.Zero) ? null : new IJoystickTurnPresetDirectionProxy(cPtr, false);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
    }
}
