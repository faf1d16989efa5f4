/*
 * Wraps a native object that reports an instrument's EDM range through two methods named
 * getInstrumentEdmRange. The instance method returns a non-owning IInstrumentEdmRangeProxy. The
 * static method turns a generic interface wrapper into this type. The two call separate native
 * entry points, and both map a zero pointer to null. Lifetime handling matches the other interface
 * wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public class IBrasatecInstrumentEdmRangeProxy : IBrasatecInterfaceProxy
    {
        private HandleRef _cMemPtr;

        public IBrasatecInstrumentEdmRangeProxy(IntPtr cPtr, bool cMemoryOwn)
            : base(BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentEdmRangeProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            // Kept apart from the base handle because native calls on this type take the
            // underlying pointer, not the upcast one.
            _cMemPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(IBrasatecInstrumentEdmRangeProxy obj)
        {
            // A null wrapper maps to a zero handle, so native code receives a null pointer instead
            // of a managed exception being thrown here.
            return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj._cMemPtr;
        }

        ~IBrasatecInstrumentEdmRangeProxy()
        {
            Dispose();
        }
        
        public override void Dispose()
        {
            lock (this)
            {
                if (_cMemPtr.Handle != IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_IBrasatecInstrumentEdmRangeProxy(_cMemPtr);
                    }
                    _cMemPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                // Runs after this type's cleanup so the base can zero its own handle.
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool equalsReturnValue = false;
            if (obj is IBrasatecInstrumentEdmRangeProxy)
            {
                equalsReturnValue = (_cMemPtr.Handle.ToInt64() == ((IBrasatecInstrumentEdmRangeProxy)obj)._cMemPtr.Handle.ToInt64());
            }
            return equalsReturnValue;
        }

        public override int GetHashCode()
        {
            int hashCode = (int)_cMemPtr.Handle.ToInt64();
            return hashCode;
        }

        public virtual IInstrumentEdmRangeProxy getInstrumentEdmRange()
        {
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_0(_cMemPtr);
            IInstrumentEdmRangeProxy ret = (cPtr == IntPtr.Zero) ? null : new IInstrumentEdmRangeProxy(cPtr, false);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        /// <summary>
        /// Same name as the instance method, but static and taking iObj, which is passed as a zero
        /// handle when null.
        /// </summary>
        public static IBrasatecInstrumentEdmRangeProxy getInstrumentEdmRange(IBrasatecInterfaceProxy iObj)
        {
            IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecInstrumentEdmRangeProxy_getInstrumentEdmRange__SWIG_1(IBrasatecInterfaceProxy.getCPtr(iObj));
            IBrasatecInstrumentEdmRangeProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecInstrumentEdmRangeProxy(cPtr, false);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }
    }
}
