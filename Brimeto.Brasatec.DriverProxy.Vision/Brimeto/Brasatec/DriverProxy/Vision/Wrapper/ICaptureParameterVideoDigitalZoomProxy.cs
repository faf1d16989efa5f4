/*
 * Wraps a native digital-zoom capture parameter and exposes its step count, current step and
 * per-step magnification through native calls that rethrow any pending ErrorState error. The
 * wrapper keeps its own handle to the native object and hands the base class a handle converted by
 * the upcast call. Its Dispose deletes the native object only when owned, then chains to the base
 * Dispose. Equality and hashing both use the native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    using CameraFeatures;
    
    public class ICaptureParameterVideoDigitalZoomProxy : IVideoCaptureParameterProxy {
        private HandleRef swigCPtr;
        
        /// <summary>
        /// The same native pointer is kept twice: converted by the upcast call for the base type,
        /// and unchanged here for the zoom-specific calls.
        /// </summary>
        public ICaptureParameterVideoDigitalZoomProxy(IntPtr cPtr, bool cMemoryOwn) : 
                base(NativeMethods.ICaptureParameterVideoDigitalZoomProxy_SWIGUpcast(cPtr), cMemoryOwn) {
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        public static HandleRef getCPtr(ICaptureParameterVideoDigitalZoomProxy obj) {
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
        }
        
        ~ICaptureParameterVideoDigitalZoomProxy() {
            Dispose();
        }
        
        /// <summary>
        /// Clears swigCMemOwn before deleting, so the ownership flag is already false when
        /// base.Dispose runs. The handle is zeroed so repeated calls skip the delete.
        /// </summary>
        public override void Dispose() {
            lock(this) {
                if (swigCPtr.Handle != IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        NativeMethods.delete_ICaptureParameterVideoDigitalZoomProxy(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                base.Dispose();
            }
        }
        
        /// <summary>
        /// Two distinct wrappers over the same native object compare equal. Disposed wrappers all
        /// hold a zero handle and therefore equal each other.
        /// </summary>
        public override bool Equals(System.Object obj) {
            bool equal = false;
            if (obj is ICaptureParameterVideoDigitalZoomProxy) {
                ICaptureParameterVideoDigitalZoomProxy p = (ICaptureParameterVideoDigitalZoomProxy)obj;
                equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
            }
            
            return equal;
        }
        
        /// <summary>
        /// Truncates the 64-bit address to int. Equal handles still give equal hashes, so this
        /// agrees with Equals.
        /// </summary>
        public override int GetHashCode() {
            return (int)swigCPtr.Handle.ToInt64();
        }
        
        public virtual int getNumberOfSteps() {
            int ret = NativeMethods.ICaptureParameterVideoDigitalZoomProxy_getNumberOfSteps(swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public virtual int getZoomStep() {
            int ret = NativeMethods.ICaptureParameterVideoDigitalZoomProxy_getZoomStep(swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public virtual void setZoomStep(int step) {
            NativeMethods.ICaptureParameterVideoDigitalZoomProxy_setZoomStep(swigCPtr, step);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Takes the step as an argument instead of using the current step, so any step can be
        /// queried without changing the zoom.
        /// </summary>
        public virtual double getMagnification(int zoomStep) {
            double ret = NativeMethods.ICaptureParameterVideoDigitalZoomProxy_getMagnification(swigCPtr, zoomStep);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
    }
}
