namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public class IBrasatecDataLogSurveyProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy
    {
        private System.Runtime.InteropServices.HandleRef swigCPtr;

        /// <summary>
        /// The base gets the pointer converted by the native upcast. This class keeps the original
        /// pointer for its own calls.
        /// </summary>
        internal IBrasatecDataLogSurveyProxy(System.IntPtr cPtr, bool cMemoryOwn)
            : base(global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IBrasatecDataLogSurveyProxy obj)
        {
            if (obj != null)
                return obj.swigCPtr;
            return new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }

        /// <summary>
        /// The finalizer delegates to Dispose, so native memory is still freed when a wrapper is
        /// never disposed.
        /// </summary>
        ~IBrasatecDataLogSurveyProxy()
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
                        global::App.Gnss.NativeBindings.delete_IBrasatecDataLogSurveyProxy(swigCPtr);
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
            if ((obj == null) || !(obj is IBrasatecDataLogSurveyProxy) || ((IBrasatecDataLogSurveyProxy)obj).swigCPtr.Handle != swigCPtr.Handle)
            returnValue = false;
            else
            returnValue = true;
            
            return returnValue;
        }

        public override int GetHashCode()
        {
            return (int)swigCPtr.Handle.ToInt64();
        }

        public virtual SurveyMotionStateProxy getCurrentSurveyMotionState()
        {
            int returnValue = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_getCurrentSurveyMotionState(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return ((SurveyMotionStateProxy)returnValue);
        }

        /// <summary>
        /// This is a non-owning view of the session the native driver keeps. The result is null
        /// when no session is running.
        /// </summary>
        public virtual ISurveyLogSessionProxy getRunningSurveyLogSession()
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_getRunningSurveyLogSession(swigCPtr);
            ISurveyLogSessionProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new ISurveyLogSessionProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// The settings wrapper does not own the native settings object, so its lifetime follows
        /// the native side.
        /// </summary>
        public virtual LogSettingsProxy getCurrentLogSettings()
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_getCurrentLogSettings(swigCPtr);
            LogSettingsProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new LogSettingsProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// The interval is returned as the native double, with no unit conversion in this layer.
        /// </summary>
        public virtual double getLogInterval()
        {
            double returnValue = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_getLogInterval(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        public virtual bool isLoggingActive()
        {
            bool returnValue = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_isLoggingActive(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// The session wrapper does not own the native session (false), so disposing it never
        /// deletes the session. A zero result, meaning no session was started, becomes null.
        /// </summary>
        public virtual ISurveyLogSessionProxy startSurvey(LogSettingsProxy logSettings)
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_startSurvey(swigCPtr, LogSettingsProxy.GetCPtr(logSettings));
            ISurveyLogSessionProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new ISurveyLogSessionProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// Errors raised by the native end call surface here as managed exceptions through the
        /// pending-exception check.
        /// </summary>
        public virtual void endSurvey()
        {
            global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_endSurvey(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }

        /// <summary>
        /// This returns an owning vector, freed on dispose or finalization.
        /// </summary>
        public virtual SurveyLogSessionTypeVector listSupportedSessionTypes()
        {
            SurveyLogSessionTypeVector returnValue = new SurveyLogSessionTypeVector(global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_listSupportedSessionTypes(swigCPtr), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// These overloads are distinguished by arity: one argument checks a session type, two
        /// check a parameter for that type.
        /// </summary>
        public virtual bool isSupported(SurveyLogSessionTypeProxy surveyLogSessionType)
        {
            bool returnValue = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_isSupported__SWIG_0(swigCPtr, (int)surveyLogSessionType);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// This returns an owning vector (true) of the parameters the given session type accepts.
        /// </summary>
        public virtual LogParameterTypeVector listSupportedSurveyLogParameters(SurveyLogSessionTypeProxy surveyLogSessionType)
        {
            LogParameterTypeVector returnValue = new LogParameterTypeVector(global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_listSupportedSurveyLogParameters(swigCPtr, (int)surveyLogSessionType), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        public virtual bool isSupported(SurveyLogSessionTypeProxy surveyLogSessionType, LogParameterTypeProxy logParameterType)
        {
            bool returnValue = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_isSupported__SWIG_1(swigCPtr, (int)surveyLogSessionType, (int)logParameterType);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// The created parameter is owned by the caller (true), so it must be disposed. A zero
        /// pointer from the native side becomes null.
        /// </summary>
        public virtual ILogParameterProxy createLogParameter(LogParameterTypeProxy logParameterType)
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_createLogParameter(swigCPtr, (int)logParameterType);
            ILogParameterProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new ILogParameterProxy(cPtr, true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }

        /// <summary>
        /// The native side returns zero when iObj does not expose data-log surveys, and that
        /// becomes null. Otherwise the wrapper is non-owning, so disposing it never frees the
        /// object held through iObj.
        /// </summary>
        public static IBrasatecDataLogSurveyProxy getBrasatecDataLogSurvey(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj)
        {
            System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecDataLogSurveyProxy_getBrasatecDataLogSurvey(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
            IBrasatecDataLogSurveyProxy returnValue = (cPtr == System.IntPtr.Zero) ? null : new IBrasatecDataLogSurveyProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return returnValue;
        }
    }
}
