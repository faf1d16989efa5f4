/*
 * Wraps a native total-station accuracy object and reads its horizontal and vertical angle
 * accuracy, EDM addition constant and EDM scale factor as doubles. Every getter passes the wrapped
 * handle to NativeBindings, then checks whether the native side left an exception pending and
 * rethrows it. getInstrumentAccuracyTotalStation views a general IInstrumentAccuracyProxy as this
 * type. Dispose deletes the native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    public class IInstrumentAccuracyTotalStationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentAccuracyProxy {
        private System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// The base class receives the pointer converted by the upcast call to its own native type,
        /// while this class keeps the unconverted cPtr for its own calls. cMemoryOwn is stored by
        /// the base and decides whether Dispose deletes the native object.
        /// </summary>
        internal IInstrumentAccuracyTotalStationProxy(nint cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new System.Runtime.InteropServices.HandleRef((object)this, cPtr);
        }
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IInstrumentAccuracyTotalStationProxy obj) {
            // The cast to object makes this a plain reference check. A null wrapper maps to a zero
            // handle, so native code receives a null pointer.
            if ((object)obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
        }
        ~IInstrumentAccuracyTotalStationProxy() {
            Dispose();
        }
        public override void Dispose() {
            lock (this) {
                // Ownership is cleared before the delete call, so a repeated Dispose skips the
                // delete and the native object is freed at most once from here.
                if ((swigCPtr.Handle != System.IntPtr.Zero) && (swigCMemOwn != false)) {
                    swigCMemOwn = false;
                    global::TotalStationCalibration.NativeBindings.CSharp_delete_IInstrumentAccuracyTotalStationProxy(swigCPtr);
                }
                swigCPtr = new System.Runtime.InteropServices.HandleRef((object)null, System.IntPtr.Zero);
                System.GC.SuppressFinalize((object)this);
                base.Dispose();
            }
        }
        public override bool Equals(object obj) {
            // Equality means the same native address: two separate managed wrappers around one
            // native object compare equal.
            bool b = ((object)(obj as IInstrumentAccuracyTotalStationProxy)) != null && ((IInstrumentAccuracyTotalStationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return b;
        }
        public override int GetHashCode() {
            // Casting the 64-bit address to int keeps its low 32 bits, so an address of
            // 0x100000040 hashes as 0x40. Equal wrappers share an address and therefore share a
            // hash.
            return (int)(swigCPtr.Handle.ToInt64());
        }
        public virtual double getHorizontalAngleAccuracy() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_getHorizontalAngleAccuracy(swigCPtr);
            // If the native call recorded an exception, it is thrown here and r is discarded. Each
            // getter in this class follows the same pattern.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual double getVerticalAngleAccuracy() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_getVerticalAngleAccuracy(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual double getEDMAccuracyAdditionConstant() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyAdditionConstant(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public virtual double getEDMAccuracyScaleFactor() {
            double r = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_getEDMAccuracyScaleFactor(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return r;
        }
        public static IInstrumentAccuracyTotalStationProxy getInstrumentAccuracyTotalStation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentAccuracyProxy iObj) {
            nint cPtr = global::TotalStationCalibration.NativeBindings.CSharp_IInstrumentAccuracyTotalStationProxy_getInstrumentAccuracyTotalStation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentAccuracyProxy.getCPtr(iObj));
            // A zero pointer from the native call becomes null. Otherwise the wrapper is built
            // with ownership false, so disposing the returned object never deletes the native
            // object. The pending-exception check runs after this, so a wrapper may be built and
            // then dropped when an exception is thrown.
            IInstrumentAccuracyTotalStationProxy ret = (cPtr == System.IntPtr.Zero) ? null : new IInstrumentAccuracyTotalStationProxy(cPtr, false);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
                throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
    }
}
