/*
 * Base wrapper for the native interface objects. It holds the base-type native handle and the
 * protected ownership flag that derived wrappers share, and it reports the interface's type as a
 * BrasatecInterfaceTypeProxy value.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public class IBrasatecInterfaceProxy : IDisposable
    {
        private HandleRef _cMemPtr;
        protected bool swigCMemOwn;

        public IBrasatecInterfaceProxy(IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            _cMemPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(IBrasatecInterfaceProxy obj)
        {
            // Static getters in derived types pass a wrapper through here; a null wrapper becomes
            // a zero handle.
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj._cMemPtr;
        }

        ~IBrasatecInterfaceProxy()
        {
            Dispose();
        }

        public virtual void Dispose()
        {
            lock (this)
            {
                if (_cMemPtr.Handle != IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        // Derived Dispose methods that delete clear this flag first, so this
                        // branch does not delete the same object a second time.
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IBrasatecInterfaceProxy(_cMemPtr);
                    }
                    _cMemPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj)
        {
            bool equalsReturnValue = false;
            if (obj is IBrasatecInterfaceProxy)
            {
                equalsReturnValue = (_cMemPtr.Handle.ToInt64() == ((IBrasatecInterfaceProxy)obj)._cMemPtr.Handle.ToInt64());
            }
            return equalsReturnValue;
        }

        public override int GetHashCode()
        {
            int hashCode = (int)_cMemPtr.Handle.ToInt64();
            return hashCode;
        }

        public virtual BrasatecInterfaceTypeProxy getInterfaceType()
        {
            int ret = BrimetoBrasatecCommonPINVOKE.IBrasatecInterfaceProxy_getInterfaceType(_cMemPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            // The native int is cast without a range check, so a value outside the named members
            // yields an unnamed enum value.
            return (BrasatecInterfaceTypeProxy)ret;
        }
    }
}
