/*
 * Wraps a native container of satellites, which can be built empty, from an ISatelliteVector or as
 * a copy of another container. Each call into NativeBindings is followed by a check of the
 * pending-exception slot, and any pending exception is rethrown. Equality and hashing follow the
 * native pointer. getSatellites hands back a non-owning view, so only the container itself deletes
 * native memory.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    public class SatelliteContainerProxy : global::System.IDisposable {
        private HandleRef swigCPtr;
        /// <summary>
        /// When true, Dispose deletes the native container; the three public constructors always
        /// set it.
        /// </summary>
        protected bool swigCMemOwn;
        internal SatelliteContainerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        internal static HandleRef GetCPtr(SatelliteContainerProxy obj) {
            if (obj != null) {
                return obj.swigCPtr;
            }
            else {
                return new HandleRef(null, global::System.IntPtr.Zero);
            }
        }
        
        ~SatelliteContainerProxy() {
            Dispose();
        }
        
        /// <summary>
        /// The ownership flag is cleared before the delete and the handle is zeroed afterwards, so
        /// repeated calls and the finalizer do nothing more once the first call has run.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SatelliteContainerProxy(swigCPtr);;
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Compares native pointers only; two wrappers over the same native container are equal
        /// even if only one of them owns it.
        /// </summary>
        public override bool Equals(object obj) {
            bool equal = false;
            if (obj is SatelliteContainerProxy)
                equal = (((SatelliteContainerProxy)obj).swigCPtr.Handle ==
                         this.swigCPtr.Handle);
            return equal;
        }
        
        public override int GetHashCode() {
            // The 64-bit pointer value is truncated to int, so different containers can share a
            // hash code.
            return (int)this.swigCPtr.Handle.ToInt64();
        }
        
        public SatelliteContainerProxy() : this(global::App.Gnss.NativeBindings.new_SatelliteContainerProxy__SWIG_0(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
        /// <summary>
        /// The vector's native pointer is passed to the native constructor, and the new container
        /// is owned by this wrapper.
        /// </summary>
        public SatelliteContainerProxy(ISatelliteVector satellites) : this(global::App.Gnss.NativeBindings.new_SatelliteContainerProxy__SWIG_1(ISatelliteVector.GetCPtr(satellites)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
        public ISatelliteVector getSatellites() {
            // The returned wrapper is created with ownership false, so disposing or finalizing it
            // only drops its handle and never deletes the native vector.
            ISatelliteVector ret = new ISatelliteVector(global::App.Gnss.NativeBindings.SatelliteContainerProxy_getSatellites(swigCPtr), false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        /// <summary>
        /// The native side builds a separate container from copyMe, and this wrapper owns the
        /// result; a null copyMe reaches native code as a zero pointer.
        /// </summary>
        public SatelliteContainerProxy(SatelliteContainerProxy copyMe) : this(global::App.Gnss.NativeBindings.new_SatelliteContainerProxy__SWIG_2(SatelliteContainerProxy.GetCPtr(copyMe)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
    }
}
