/*
 * Wraps a native total-station EDM-range object and reads its minimum and maximum EDM range as
 * doubles. Each native call is followed by a check that rethrows any exception the native side
 * left pending. getInstrumentEdmRangeTotalStation turns a general IInstrumentEdmRangeProxy into
 * this type without taking ownership. Equality and hashing are based on the native address.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IInstrumentEdmRangeTotalStationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentEdmRangeProxy {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// The base stores the upcast pointer for its own native type, and this class keeps the
        /// original cPtr. The ownership flag passed to the base is the one Dispose checks.
        /// </summary>
        internal IInstrumentEdmRangeTotalStationProxy(nint cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentEdmRangeTotalStationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IInstrumentEdmRangeTotalStationProxy obj) {
            if ((object)obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IInstrumentEdmRangeTotalStationProxy() {
            Dispose();
        }
        public override void Dispose() {
            lock (this) {
                // The flag is cleared before the native delete, so calling Dispose again does
                // nothing beyond resetting the handle.
                if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                    swigCMemOwn = false;
                    global::TotalStationCalibration.NativeBindings.CSharp_delete_IInstrumentEdmRangeTotalStationProxy(swigCPtr);
                }
                // After this the handle is zero, so a disposed wrapper hashes to 0 and
                // GetHandleRef passes a null pointer to native code.
                swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                System.GC.SuppressFinalize((object)this);
                base.Dispose();
            }
        }
        public override bool Equals(object obj) {
            // Compares native addresses, not managed references.
            bool b = ((object)(obj as IInstrumentEdmRangeTotalStationProxy)) != null && ((IInstrumentEdmRangeTotalStationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            // Only the low 32 bits of the address survive the cast to int.
            return (int)(swigCPtr.Handle.ToInt64());
        }
        public virtual double getEdmRangeMinimum() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMinimum(swigCPtr);
            // A pending native exception takes priority over the returned value, which is then
            // discarded.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual double getEdmRangeMaximum() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentEdmRangeTotalStationProxy_getEdmRangeMaximum(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public static IInstrumentEdmRangeTotalStationProxy getInstrumentEdmRangeTotalStation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentEdmRangeProxy iObj) {
            nint cPtr = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentEdmRangeTotalStationProxy_getInstrumentEdmRangeTotalStation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentEdmRangeProxy.getCPtr(iObj));
            // A zero pointer yields null. A non-zero pointer gets a non-owning wrapper, so its
            // Dispose leaves the native object alive.
            IInstrumentEdmRangeTotalStationProxy ret = (cPtr == System.IntPtr.Zero) ? null : new IInstrumentEdmRangeTotalStationProxy(cPtr, false);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
    }
}
