namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class IBrasatecAntennaProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy
    {
        private System.Runtime.InteropServices.HandleRef swigCPtr;

        /// <summary>
        /// The base gets the pointer converted by the native upcast. This class keeps the original
        /// pointer for its own calls.
        /// </summary>
        internal IBrasatecAntennaProxy(System.IntPtr cPtr, bool cMemoryOwn)
            : base(global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IBrasatecAntennaProxy obj)
        {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }

        /// <summary>
        /// The finalizer delegates to Dispose, so native memory is still freed when a wrapper is
        /// never disposed.
        /// </summary>
        ~IBrasatecAntennaProxy()
        {
            Dispose();
        }

        public override void Dispose()
        {
            lock (this)
            {
                if (swigCPtr.Handle != System.IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_IBrasatecAntennaProxy(swigCPtr);
                    }
                    swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
                }
                System.GC.SuppressFinalize(this);

                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool returnValue = false;
            if ((obj == null) || !(obj is IBrasatecAntennaProxy) || ((IBrasatecAntennaProxy)obj).swigCPtr.Handle != swigCPtr.Handle)
            returnValue = false;
            else
            returnValue = true;
            
            return returnValue;
        }

        public override int GetHashCode()
        {
            return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// The returned vector owns its native copy (true), so disposing it or letting it be
        /// collected frees that copy. If a pending error is thrown below, the wrapper is simply
        /// dropped and its finalizer releases the memory.
        /// </summary>
        public virtual AntennaTypeVector listSupportedAntennaTypes()
        {
            AntennaTypeVector returnValue = new AntennaTypeVector(global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_listSupportedAntennaTypes(swigCPtr), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        public virtual bool isSupported(AntennaTypeProxy type)
        {
            // The enum is passed as its underlying int, so both sides must share the same
            // numbering.
            bool returnValue = global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_isSupported(swigCPtr, (int)type);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        public virtual IAntennaProxy getAntenna(AntennaTypeProxy type)
        {
            // Unlike the lookups that return non-owning wrappers, this one has no zero check, so
            // an owning IAntennaProxy is always returned, even when the native call yields no
            // object.
            IAntennaProxy returnValue = new IAntennaProxy(global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_getAntenna(swigCPtr, (int)type), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        public virtual void setAntenna(IAntennaProxy antenna)
        {
            // A null antenna is passed as a zero handle. The native side decides how to treat it.
            global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_setAntenna(swigCPtr, IAntennaProxy.GetHandleRef(antenna));
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }

        /// <summary>
        /// The native side returns zero when iObj does not expose this interface, and that becomes
        /// null. Otherwise the wrapper is non-owning, so disposing it leaves the object held
        /// through iObj alive.
        /// </summary>
        public static IBrasatecAntennaProxy getBrasatecAntenna(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj)
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecAntennaProxy_getBrasatecAntenna(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
            IBrasatecAntennaProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new IBrasatecAntennaProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }
    }
}
