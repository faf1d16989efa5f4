/*
 * Wraps a native firmware-update object so managed callers can add or remove progress listeners,
 * start an update from a file path and cancel it. Each call passes the stored native handle and
 * then rethrows any exception the native side left pending. Instances come from one of two places.
 * The static getBrasatecFirmwareUpdate takes a generic interface wrapper and returns a typed one.
 * The constructor takes an explicit ownership flag, which Dispose checks before it deletes the
 * native object.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public class IBrasatecFirmwareUpdateProxy : IBrasatecInterfaceProxy
    {
        /// <summary>
        /// This type's own native pointer; the base class keeps the upcast one. HandleRef keeps
        /// this wrapper reachable while a native call that uses it is running.
        /// </summary>
        private HandleRef _cMemPtr;

        public IBrasatecFirmwareUpdateProxy(IntPtr cPtr, bool cMemoryOwn)
            : base(BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            _cMemPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(IBrasatecFirmwareUpdateProxy obj)
        {
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj._cMemPtr;
        }

        ~IBrasatecFirmwareUpdateProxy()
        {
            Dispose();
        }

        public override void Dispose()
        {
            lock (this)
            {
                if (_cMemPtr.Handle != IntPtr.Zero)
                {
                    // The shared flag is cleared before the delete, so base.Dispose, called below,
                    // skips its own delete of the same object through the upcast pointer.
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IBrasatecFirmwareUpdateProxy(_cMemPtr);
                    }
                    // With the handle zeroed, a repeat call to Dispose does nothing here.
                    _cMemPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool equalsReturnValue = false;
            if (obj is IBrasatecFirmwareUpdateProxy)
            {
                // Equality is by native address, so two wrappers of one object are equal. Two
                // disposed wrappers are also equal, because both handles are zero.
                equalsReturnValue = (_cMemPtr.Handle.ToInt64() == ((IBrasatecFirmwareUpdateProxy)obj)._cMemPtr.Handle.ToInt64());
            }
            return equalsReturnValue;
        }

        public override int GetHashCode()
        {
            // Keeps the low 32 bits of the address, so equal wrappers hash alike; for example,
            // address 0x1_0000_0010 gives 0x10.
            int hashCode = (int)_cMemPtr.Handle.ToInt64();
            return hashCode;
        }

        public virtual void addProgressListener(IFirmwareUpdateProgressListenerProxy listener)
        {
            BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_addProgressListener(_cMemPtr, IFirmwareUpdateProgressListenerProxy.getCPtr(listener));
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public virtual void removeProgressListener(IFirmwareUpdateProgressListenerProxy listener)
        {
            BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_removeProgressListener(_cMemPtr, IFirmwareUpdateProgressListenerProxy.getCPtr(listener));
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public virtual void firmwareUpdate(string firmwareFile)
        {
            BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_firmwareUpdate(_cMemPtr, firmwareFile);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public virtual void cancelFirmwareUpdate()
        {
            BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_cancelFirmwareUpdate(_cMemPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }

        public static IBrasatecFirmwareUpdateProxy getBrasatecFirmwareUpdate(IBrasatecInterfaceProxy iObj)
        {
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecFirmwareUpdateProxy_getBrasatecFirmwareUpdate(IBrasatecInterfaceProxy.getCPtr(iObj));
            // A zero result becomes null. The wrapper is built without ownership, so disposing it
            // never deletes the native object.
            IBrasatecFirmwareUpdateProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecFirmwareUpdateProxy(cPtr, false);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
    }
}
