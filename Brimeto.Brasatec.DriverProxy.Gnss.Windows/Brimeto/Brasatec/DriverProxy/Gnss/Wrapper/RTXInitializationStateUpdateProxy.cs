/*
 * Wraps a native object built from one RTXInitializationStateProxy value, which getState reads
 * back. The value crosses the native boundary as an int in both directions. Identity is defined by
 * the native pointer, and the native object is deleted only by a wrapper that owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    public class RTXInitializationStateUpdateProxy : global::System.IDisposable {
        private HandleRef swigCPtr;
        /// <summary>
        /// Set by the public constructor; Dispose clears it before the native delete so the object
        /// is freed at most once.
        /// </summary>
        protected bool swigCMemOwn;
        internal RTXInitializationStateUpdateProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        internal static HandleRef GetCPtr(RTXInitializationStateUpdateProxy obj) {
            if (obj != null) {
                return obj.swigCPtr;
            }
            else {
                return new HandleRef(null, global::System.IntPtr.Zero);
            }
        }
        
        ~RTXInitializationStateUpdateProxy() {
            Dispose();
        }
        
        /// <summary>
        /// Clears ownership before deleting and zeroes the handle afterwards, so both a second call
        /// and the later finalizer become no-ops.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_RTXInitializationStateUpdateProxy(swigCPtr);;
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Two wrappers are equal when they hold the same native pointer, whoever owns it; after
        /// Dispose both handles are zero, so any two disposed wrappers compare equal.
        /// </summary>
        public override bool Equals(object obj) {
            bool equal = false;
            if (obj is RTXInitializationStateUpdateProxy)
                equal = (((RTXInitializationStateUpdateProxy)obj).swigCPtr.Handle ==
                         this.swigCPtr.Handle);
            return equal;
        }
        
        public override int GetHashCode() {
            // On a 64-bit process the pointer is truncated to its low 32 bits, so distinct
            // pointers such as 0x1_0000_0010 and 0x2_0000_0010 both hash to 16.
            return (int)this.swigCPtr.Handle.ToInt64();
        }
        
        /// <summary>
        /// The enum is passed to native code as its int value, and the new native object is owned
        /// by this wrapper.
        /// </summary>
        public RTXInitializationStateUpdateProxy(RTXInitializationStateProxy state) : this(global::App.Gnss.NativeBindings.new_RTXInitializationStateUpdateProxy((int)state), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
        public RTXInitializationStateProxy getState() {
            int ret = global::App.Gnss.NativeBindings.RTXInitializationStateUpdateProxy_getState(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return (RTXInitializationStateProxy)ret;
        }
        
    }
}
