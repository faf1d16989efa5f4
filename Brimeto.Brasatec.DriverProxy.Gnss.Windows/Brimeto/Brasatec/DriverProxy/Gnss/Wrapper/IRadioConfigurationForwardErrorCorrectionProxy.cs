/*
 * Wraps a native forward-error-correction setting as a subclass of IRadioConfigurationGnssProxy,
 * exposing a single on/off flag through getErrorCorrectionOn and setErrorCorrectionOn.
 * Construction hands an upcast pointer to the base while this class keeps the derived pointer in
 * its own swigCPtr. Each call forwards to NativeBindings and then rethrows any pending native
 * exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;

    public class IRadioConfigurationForwardErrorCorrectionProxy : IRadioConfigurationGnssProxy
    {
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;

        internal IRadioConfigurationForwardErrorCorrectionProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IRadioConfigurationForwardErrorCorrectionProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandle(IRadioConfigurationForwardErrorCorrectionProxy obj)
        {
            return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~IRadioConfigurationForwardErrorCorrectionProxy()
        {
            Dispose();
        }

        /// <summary>
        /// Runs under a lock on this wrapper, so the handle is read, deleted and zeroed as one step
        /// against another Dispose on the same object.
        /// </summary>
        public override void Dispose()
        {
            lock (this)
            {
                if (swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        // The inherited swigCMemOwn is cleared just before this delete, so
                        // ownership is released once even though base.Dispose follows.
                        global::App.Gnss.NativeBindings.delete_IRadioConfigurationForwardErrorCorrectionProxy(swigCPtr);
                    }

                    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
                // Finalization of the whole object is already suppressed here, so the base cleanup
                // runs at most through this explicit chain.
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool ret;
            // Equality holds only for the same wrapper class on the same native address; the
            // handles are compared as 64-bit integers, so the result does not depend on pointer
            // size.
            ret = (obj == null || !(obj is IRadioConfigurationForwardErrorCorrectionProxy)) ? false : ((IRadioConfigurationForwardErrorCorrectionProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return ret;
        }

        public override int GetHashCode()
        {
            int ret;
            ret = (int)swigCPtr.Handle.ToInt64();
            return ret;
        }

        public virtual bool getErrorCorrectionOn()
        {
            bool ret;
            // The flag read from the native object is returned only after the pending-exception
            // check passes.
            ret = global::App.Gnss.NativeBindings.IRadioConfigurationForwardErrorCorrectionProxy_getErrorCorrectionOn(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public virtual void setErrorCorrectionOn(bool errorCorrection)
        {
            global::App.Gnss.NativeBindings.IRadioConfigurationForwardErrorCorrectionProxy_setErrorCorrectionOn(swigCPtr, errorCorrection);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
    }
}
