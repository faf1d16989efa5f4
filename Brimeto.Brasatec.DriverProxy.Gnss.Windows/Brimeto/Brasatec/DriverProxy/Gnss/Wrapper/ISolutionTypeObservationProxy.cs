namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class ISolutionTypeObservationProxy : IGNSSObservationProxy
    {
        private System.Runtime.InteropServices.HandleRef swigCPtr;

        /// <summary>
        /// The base gets the pointer converted by the native upcast. This class keeps the original
        /// pointer for its own calls.
        /// </summary>
        internal ISolutionTypeObservationProxy(System.IntPtr cPtr, bool cMemoryOwn)
            : base(global::App.Gnss.NativeBindings.ISolutionTypeObservationProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(ISolutionTypeObservationProxy obj)
        {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }

        /// <summary>
        /// The finalizer delegates to Dispose, so native memory is still freed when a wrapper is
        /// never disposed.
        /// </summary>
        ~ISolutionTypeObservationProxy()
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
                        global::App.Gnss.NativeBindings.delete_ISolutionTypeObservationProxy(swigCPtr);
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
            if ((obj == null) || !(obj is ISolutionTypeObservationProxy) || ((ISolutionTypeObservationProxy)obj).swigCPtr.Handle != swigCPtr.Handle)
            returnValue = false;
            else
            returnValue = true;
            
            return returnValue;
        }

        public override int GetHashCode()
        {
            return (int)swigCPtr.Handle.ToInt64();
        }

        public virtual SolutionTypeProxy getSolutionType()
        {
            // Native errors are not thrown across the boundary. They are stored and rethrown here
            // after the call, so this check must follow every native call.
            int returnValue = global::App.Gnss.NativeBindings.ISolutionTypeObservationProxy_getSolutionType(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            // The native int is cast without range checking. A value outside the enum's members
            // still comes back as that number.
            return ((SolutionTypeProxy)returnValue);
        }
    }
}
