/*
 * Wraps a native satellite mask that collects mask parameters: addParameter hands a parameter to
 * native code, and getParameters returns the collected parameters as a non-owning vector. Each
 * native call is followed by the pending-exception check and rethrow. Equality and hashing follow
 * the native pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    public class SatelliteMaskProxy : global::System.IDisposable {
        private HandleRef swigCPtr;
        /// <summary>
        /// True for masks made by the public constructor; Dispose clears it before deleting, so the
        /// native mask is freed at most once.
        /// </summary>
        protected bool swigCMemOwn;
        internal SatelliteMaskProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        internal static HandleRef GetCPtr(SatelliteMaskProxy obj) {
            if (obj != null) {
                return obj.swigCPtr;
            }
            else {
                return new HandleRef(null, global::System.IntPtr.Zero);
            }
        }
        
        ~SatelliteMaskProxy() {
            Dispose();
        }
        
        /// <summary>
        /// The ownership flag is reset before the delete and the handle is zeroed afterwards, so
        /// the finalizer or a second call finds nothing left to free.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SatelliteMaskProxy(swigCPtr);;
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Wrappers are equal exactly when they hold the same native pointer, regardless of
        /// ownership.
        /// </summary>
        public override bool Equals(object obj) {
            bool equal = false;
            if (obj is SatelliteMaskProxy)
                equal = (((SatelliteMaskProxy)obj).swigCPtr.Handle ==
                         this.swigCPtr.Handle);
            return equal;
        }
        
        public override int GetHashCode() {
            // The pointer is truncated to 32 bits, so hash codes can collide between different
            // masks.
            return (int)this.swigCPtr.Handle.ToInt64();
        }
        
        public SatelliteMaskProxy() : this(global::App.Gnss.NativeBindings.new_SatelliteMaskProxy(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
        public ISatelliteMaskParameterVector getParameters() {
            // Created with ownership false, so the returned vector wrapper never deletes native
            // memory when it is disposed or finalized.
            ISatelliteMaskParameterVector ret = new ISatelliteMaskParameterVector(global::App.Gnss.NativeBindings.SatelliteMaskProxy_getParameters(swigCPtr), false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        public void addParameter(ISatelliteMaskParameterProxy parameter) {
            // Only the parameter's native pointer is passed; this wrapper keeps no managed
            // reference to the parameter object.
            global::App.Gnss.NativeBindings.SatelliteMaskProxy_addParameter(swigCPtr, ISatelliteMaskParameterProxy.GetCPtr(parameter));
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
    }
}
