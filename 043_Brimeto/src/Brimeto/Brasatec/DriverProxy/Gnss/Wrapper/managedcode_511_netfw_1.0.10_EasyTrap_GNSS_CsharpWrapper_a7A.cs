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
