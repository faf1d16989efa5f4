/*
 * Wraps a native provider that lists the interface types it supports, answers whether a given type
 * is supported, and returns a generic interface wrapper for a requested type. The returned
 * IBrasatecInterfaceProxy can be passed to a static getter such as
 * IBrasatecFirmwareUpdateProxy.getBrasatecFirmwareUpdate to reach a typed wrapper. As a root
 * class, it holds its own ownership flag and has no base Dispose to call.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public class IBrasatecInterfaceProviderProxy : IDisposable
    {
        private HandleRef _cMemPtr;
        /// <summary>
        /// True when this wrapper must delete the native object on Dispose. It is cleared before
        /// the delete, so the delete happens at most once.
        /// </summary>
        protected bool swigCMemOwn;

        public IBrasatecInterfaceProviderProxy(IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            _cMemPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(IBrasatecInterfaceProviderProxy obj)
        {
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj._cMemPtr;
        }

        ~IBrasatecInterfaceProviderProxy()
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
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IBrasatecInterfaceProviderProxy(_cMemPtr);
                    }
                    _cMemPtr = new HandleRef(null, IntPtr.Zero);
                }
                // Suppressing finalization after cleanup stops the finalizer from running Dispose
                // again later.
                GC.SuppressFinalize(this);
            }
        }

        public override bool Equals(object obj)
        {
            bool equalsReturnValue = false;
            if (obj is IBrasatecInterfaceProviderProxy)
            {
                equalsReturnValue = (_cMemPtr.Handle.ToInt64() == ((IBrasatecInterfaceProviderProxy)obj)._cMemPtr.Handle.ToInt64());
            }
            return equalsReturnValue;
        }

        public override int GetHashCode()
        {
            int hashCode = (int)_cMemPtr.Handle.ToInt64();
            return hashCode;
        }

        public virtual BrasatecInterfaceTypeVector listSupportedInterfaces()
        {
            // The vector wrapper is created with ownership set to true, unlike the interface
            // wrapper returned by getInterface, which is created with false.
            BrasatecInterfaceTypeVector ret = new BrasatecInterfaceTypeVector(BrimetoBrasatecCommonPINVOKE.IBrasatecInterfaceProviderProxy_listSupportedInterfaces(_cMemPtr), true);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public virtual IBrasatecInterfaceProxy getInterface(BrasatecInterfaceTypeProxy type)
        {
            // The enum is passed to native code as its int value; a zero pointer coming back
            // becomes null.
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecInterfaceProviderProxy_getInterface(_cMemPtr, (int)type);
            IBrasatecInterfaceProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecInterfaceProxy(cPtr, false);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public virtual bool isInterfaceTypeSupported(BrasatecInterfaceTypeProxy interfaceType)
        {
            bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecInterfaceProviderProxy_isInterfaceTypeSupported(_cMemPtr, (int)interfaceType);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
    }
}
