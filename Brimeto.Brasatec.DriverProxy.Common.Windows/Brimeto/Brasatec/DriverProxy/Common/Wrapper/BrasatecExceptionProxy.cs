/*
 * Wraps a native exception object behind a pointer so managed code can create one, copy one, and
 * read back its message, error code and operation description. Each member calls into
 * BrimetoBrasatecCommonPINVOKE. It then checks SWIGPendingException and throws whatever error the
 * native side recorded during that call. The class implements IDisposable but is not a
 * System.Exception, so the native object is freed by Dispose, either called directly or run from
 * the finalizer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
    using System.Runtime.InteropServices;

    public class BrasatecExceptionProxy : global::System.IDisposable {
        /// <summary>
        /// Native pointer wrapped in a HandleRef with this proxy as its wrapper, which keeps the
        /// proxy reachable while a native call that uses the pointer is running.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True only while this proxy must delete the native object; Dispose clears it before
        /// deleting, so the delete happens at most once.
        /// </summary>
        protected bool swigCMemOwn;

        public BrasatecExceptionProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(BrasatecExceptionProxy obj) {
            // A null proxy maps to a zero pointer, and that zero pointer is what the copy
            // constructor passes to the native side when it is given null.
            return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~BrasatecExceptionProxy() {
            Dispose();
        }

        /// <summary>
        /// Can run more than once: the first call frees an owned object and zeroes the handle, and
        /// later calls find the handle already zero, so they only suppress finalization.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if(swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_BrasatecExceptionProxy(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj) {
          bool equal = false;
          if (obj is BrasatecExceptionProxy) {
            // Identity is the native address, so two proxies over the same native object are
            // equal, and any two disposed proxies are equal because both handles are zero.
            equal = (swigCPtr.Handle == ((BrasatecExceptionProxy)obj).swigCPtr.Handle);
          }
          return equal;
        }

        public override int GetHashCode() {
          // On a 64-bit process the address is cut to its low 32 bits, so different native objects
          // can share a hash code.
          return (int)swigCPtr.Handle.ToInt64();
        }

        public BrasatecExceptionProxy(string message, int errorCode) : this(BrimetoBrasatecCommonPINVOKE.new_BrasatecExceptionProxy__SWIG_0(message, errorCode), true) {
            // The pending check runs after the chained constructor has already stored the new
            // pointer with ownership set.
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public BrasatecExceptionProxy(string operationDescription, string message, int errorCode) : this(BrimetoBrasatecCommonPINVOKE.new_BrasatecExceptionProxy__SWIG_1(operationDescription, message, errorCode), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public BrasatecExceptionProxy(BrasatecExceptionProxy copyMe) : this(BrimetoBrasatecCommonPINVOKE.new_BrasatecExceptionProxy__SWIG_2(BrasatecExceptionProxy.getCPtr(copyMe)), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public virtual string what() {
            string ret = BrimetoBrasatecCommonPINVOKE.BrasatecExceptionProxy_what(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public virtual int getErrorCode() {
            int ret = BrimetoBrasatecCommonPINVOKE.BrasatecExceptionProxy_getErrorCode(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public virtual string getOperationDescription() {
            string ret = BrimetoBrasatecCommonPINVOKE.BrasatecExceptionProxy_getOperationDescription(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
    }
}
