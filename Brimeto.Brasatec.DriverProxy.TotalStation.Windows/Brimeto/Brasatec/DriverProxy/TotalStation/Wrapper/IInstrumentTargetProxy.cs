/*
 * Wraps a native instrument target as a specialisation of IPrismAdvancedTargetProxy. It adds no
 * operations of its own, only lifetime handling and identity by native address. Its Dispose
 * deletes the native object when owned and then runs the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IInstrumentTargetProxy : IPrismAdvancedTargetProxy {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// The base gets the upcast pointer for its own native type, while this class keeps the
        /// original cPtr for its delete call.
        /// </summary>
        internal IInstrumentTargetProxy(nint cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IInstrumentTargetProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IInstrumentTargetProxy() {
            Dispose();
        }
        public override void Dispose() {
            lock (this) {
                if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                    swigCMemOwn = false;
                    global::TotalStationCalibration.NativeBindings.CSharp_delete_IInstrumentTargetProxy(swigCPtr);
                }
                swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                System.GC.SuppressFinalize((object)this);
                base.Dispose();
            }
        }
        public override bool Equals(object obj) {
            // Two wrappers are equal when they hold the same native address.
            bool b = ((object)(obj as IInstrumentTargetProxy)) != null && ((IInstrumentTargetProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            return (int)(swigCPtr.Handle.ToInt64());
        }
    }
}
