namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class IScheduledStaticSingleSurveyLogSessionProxy : IStaticSingleSurveyLogSessionProxy
    {
        private System.Runtime.InteropServices.HandleRef swigCPtr;

        /// <summary>
        /// The base receives its own pointer, which comes from the native upcast, so base and
        /// derived may hold different addresses for the same object. The ownership flag goes to the
        /// base, where swigCMemOwn lives.
        /// </summary>
        internal IScheduledStaticSingleSurveyLogSessionProxy(System.IntPtr cPtr, bool cMemoryOwn)
            : base(global::App.Gnss.NativeBindings.IScheduledStaticSingleSurveyLogSessionProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// A null wrapper maps to a zero handle, so native calls receive a null pointer rather than
        /// a managed exception.
        /// </summary>
        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IScheduledStaticSingleSurveyLogSessionProxy
         obj)
        {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }

        /// <summary>
        /// The finalizer delegates to Dispose, so native memory is still freed when a wrapper is
        /// never disposed.
        /// </summary>
        ~IScheduledStaticSingleSurveyLogSessionProxy()
        {
            Dispose();
        }

        /// <summary>
        /// This runs both from user code and from the finalizer. The lock and the zeroed handle
        /// make a second call a no-op for this level.
        /// </summary>
        public override void Dispose()
        {
            lock (this)
            {
                if (swigCPtr.Handle != System.IntPtr.Zero)
                {
                    // The flag is cleared before the native delete, so a later Dispose or the
                    // finalizer cannot delete the same object twice.
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_IScheduledStaticSingleSurveyLogSessionProxy(swigCPtr);
                    }
                    swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
                }
                // The derived level is released before base.Dispose. The base then handles its own
                // pointer and ownership state.
                System.GC.SuppressFinalize(this);

                base.Dispose();
            }
        }

        /// <summary>
        /// Equality is identity of the native object: two wrappers around the same address are
        /// equal, whatever their ownership.
        /// </summary>
        public override bool Equals(object obj)
        {
            bool returnValue = false;
            if ((obj == null) || !(obj is IScheduledStaticSingleSurveyLogSessionProxy) || ((IScheduledStaticSingleSurveyLogSessionProxy)obj).swigCPtr.Handle != swigCPtr.Handle)
            returnValue = false;
            else
            returnValue = true;
            
            return returnValue;
        }

        /// <summary>
        /// The address is truncated to 32 bits. On a 64-bit process, a handle of 0x1_0000_0010
        /// gives a hash of 16.
        /// </summary>
        public override int GetHashCode()
        {
            return (int)swigCPtr.Handle.ToInt64();
        }
    }
}
