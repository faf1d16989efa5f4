/*
 * Wraps a native object that hands out instrument accuracy data. getAccuracy returns a non-owning
 * IInstrumentAccuracyProxy, or null. The static getInstrumentAccuracies turns a generic interface
 * wrapper into this type. Construction, ownership, disposal and address-based equality follow the
 * same pattern as the other interface wrappers, with the derived handle kept beside the base
 * class's upcast one.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public class IBrasatecInstrumentAccuraciesProxy : IBrasatecInterfaceProxy
    {
        private HandleRef _cMemPtr;

        /// <summary>
        /// cMemoryOwn is stored in the base class's protected flag, which both this Dispose and the
        /// base Dispose read.
        /// </summary>
        public IBrasatecInstrumentAccuraciesProxy(IntPtr cPtr, bool cMemoryOwn)
            : base(BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentAccuraciesProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            _cMemPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(IBrasatecInstrumentAccuraciesProxy obj)
        {
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj._cMemPtr;
        }

        ~IBrasatecInstrumentAccuraciesProxy()
        {
            Dispose();
        }

        public override void Dispose()
        {
            // Serialises concurrent Dispose calls so the ownership check and the delete happen
            // only once.
            lock (this)
            {
                if (_cMemPtr.Handle != IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IBrasatecInstrumentAccuraciesProxy(_cMemPtr);
                    }
                    _cMemPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool equalsReturnValue = false;
            if (obj is IBrasatecInstrumentAccuraciesProxy)
            {
                equalsReturnValue = (_cMemPtr.Handle.ToInt64() == ((IBrasatecInstrumentAccuraciesProxy)obj)._cMemPtr.Handle.ToInt64());
            }
            return equalsReturnValue;
        }

        public override int GetHashCode()
        {
            int hashCode = (int)_cMemPtr.Handle.ToInt64();
            return hashCode;
        }

        public virtual IInstrumentAccuracyProxy getAccuracy()
        {
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentAccuraciesProxy_getAccuracy(_cMemPtr);
            // The accuracy wrapper does not own its native object, so disposing the returned
            // wrapper leaves that object alive.
            IInstrumentAccuracyProxy ret = (cPtr == IntPtr.Zero) ? null : new IInstrumentAccuracyProxy(cPtr, false);
            // The pending-exception check runs after the wrapper is built; if it throws, that
            // non-owning wrapper is simply dropped.
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public static IBrasatecInstrumentAccuraciesProxy getInstrumentAccuracies(IBrasatecInterfaceProxy iObj)
        {
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentAccuraciesProxy_getInstrumentAccuracies(IBrasatecInterfaceProxy.getCPtr(iObj));
            IBrasatecInstrumentAccuraciesProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecInstrumentAccuraciesProxy(cPtr, false);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
    }
}
