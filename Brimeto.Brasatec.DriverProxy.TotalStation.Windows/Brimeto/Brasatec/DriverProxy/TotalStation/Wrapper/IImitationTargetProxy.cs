/*
 * Wraps a native imitation target as an ITargetProxy, keeping its own pointer alongside the upcast
 * pointer held by the base. Dispose deletes the derived native object, then lets the base dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    using System;
    using System.Runtime.InteropServices;

    public class IImitationTargetProxy : ITargetProxy {
        private HandleRef swigCPtr;

        /// <summary>
        /// The base receives the upcast pointer, while this class keeps the original; the two
        /// values can differ.
        /// </summary>
        internal IImitationTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IImitationTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef GetCPtr(IImitationTargetProxy obj) {
            if (obj != null)
                return obj.swigCPtr;
            else
                return new HandleRef(null, IntPtr.Zero);
        }

        ~IImitationTargetProxy() {
            Dispose();
        }

        public override void Dispose() {
            lock (this) {
                {
                    if (swigCPtr.Handle != IntPtr.Zero) {
                        if (swigCMemOwn) {
                            // swigCMemOwn is inherited and is cleared here, so base.Dispose sees
                            // the object as no longer owned.
                            swigCMemOwn = false;
                            global::TotalStationCalibration.NativeBindings.CSharp_delete_IImitationTargetProxy(swigCPtr);
                        }
                        swigCPtr = new HandleRef(null, IntPtr.Zero);
                    }
                    GC.SuppressFinalize(this);
                }
                // Runs on every call, even when this class's own pointer is already zero.
                base.Dispose();
            }
        }

        public override bool Equals(object obj) {
            bool equality = false;
            // Only another IImitationTargetProxy can be equal, compared by this class's own
            // pointer.
            if (obj is IImitationTargetProxy)
                equality = (((IImitationTargetProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
            return equality;
        }

        public override int GetHashCode() {
            return (int)swigCPtr.Handle.ToInt64();
        }
    }
}
