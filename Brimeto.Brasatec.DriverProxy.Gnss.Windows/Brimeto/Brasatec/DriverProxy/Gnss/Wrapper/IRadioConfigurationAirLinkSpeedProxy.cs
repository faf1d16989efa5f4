/*
 * Exposes the air-link speed settings of a native radio configuration object through the base
 * IRadioConfigurationGnssProxy. The constructor hands an upcast pointer to the base class and
 * keeps its own swigCPtr to the derived object. Each accessor calls the matching NativeBindings
 * function on that pointer and then throws any pending native exception. Equality and hashing
 * compare only the native address, so two wrappers around the same object are equal.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;

    public class IRadioConfigurationAirLinkSpeedProxy : IRadioConfigurationGnssProxy
    {
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;

        /// <summary>
        /// The base receives the upcast pointer and the ownership flag, while this class keeps the
        /// un-cast pointer for its own native calls.
        /// </summary>
        internal IRadioConfigurationAirLinkSpeedProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IRadioConfigurationAirLinkSpeedProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandle(IRadioConfigurationAirLinkSpeedProxy obj)
        {
            return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~IRadioConfigurationAirLinkSpeedProxy()
        {
            Dispose();
        }

        /// <summary>
        /// Deletes through the derived delete function only when the inherited swigCMemOwn is set,
        /// and clears that flag first, so it is already false when base.Dispose runs afterwards.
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
                        global::App.Gnss.NativeBindings.delete_IRadioConfigurationAirLinkSpeedProxy(swigCPtr);
                    }

                    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool ret;
            ret = (obj == null || !(obj is IRadioConfigurationAirLinkSpeedProxy)) ? false : ((IRadioConfigurationAirLinkSpeedProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
            return ret;
        }

        public override int GetHashCode()
        {
            int ret;
            // Truncates the 64-bit address to int, so equal wrappers always hash equally while
            // distinct addresses may still collide.
            ret = (int)swigCPtr.Handle.ToInt64();
            return ret;
        }

        public virtual IntVectorGNSS listSupportedSpeedRates()
        {
            IntVectorGNSS ret;
            // Passes true as the ownership flag, so the new IntVectorGNSS wrapper takes charge of
            // the returned native vector.
            ret = new IntVectorGNSS(global::App.Gnss.NativeBindings.IRadioConfigurationAirLinkSpeedProxy_listSupportedSpeedRates(swigCPtr), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public virtual bool isSpeedRateSupported(int speed)
        {
            bool ret;
            ret = global::App.Gnss.NativeBindings.IRadioConfigurationAirLinkSpeedProxy_isSpeedRateSupported(swigCPtr, speed);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public virtual int getSpeed()
        {
            int ret;
            ret = global::App.Gnss.NativeBindings.IRadioConfigurationAirLinkSpeedProxy_getSpeed(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public virtual void setSpeed(int speed)
        {
            // The native setter returns nothing, so the pending-exception check is its only
            // failure signal.
            global::App.Gnss.NativeBindings.IRadioConfigurationAirLinkSpeedProxy_setSpeed(swigCPtr, speed);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
    }
}
