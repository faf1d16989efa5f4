/*
 * Wraps a native log parameter object in a managed proxy that reports the parameter's type and
 * converts it to one of its specific parameter kinds. The constructor stores the native pointer
 * and an ownership flag. Every native call passes that pointer through NativeBindings and then
 * checks NativeBindings.PendingException, rethrowing any error the native side left behind.
 * Dispose deletes the native object only when this proxy owns it, and the finalizer goes through
 * the same path. Each static getter turns a base proxy into a typed, non-owning proxy over the
 * pointer the native side returns, or null when that pointer is zero.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogParameterProxy : IDisposable
    {
        /// <summary>
        /// Native pointer held in a HandleRef, which keeps this proxy reachable until a native call
        /// that uses it returns. It is reset to a zero handle on disposal, so a later Dispose finds
        /// nothing to do.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True when this proxy must delete the native object. Subclasses clear it before calling
        /// the base Dispose, so the base never deletes the same object a second time.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// cMemoryOwn decides whether Dispose will free the native object. Proxies handed out by
        /// the static getters below always pass false.
        /// </summary>
        internal ILogParameterProxy(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        /// <summary>
        /// Lets a null proxy reach native code as a zero handle instead of failing with a null
        /// dereference.
        /// </summary>
        internal static HandleRef ToHandle(ILogParameterProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        /// <summary>
        /// Frees an owned native object when the proxy is collected without an explicit Dispose.
        /// </summary>
        ~ILogParameterProxy()
        {
            this.Dispose();
        }

        public virtual void Dispose()
        {
            // Serialises concurrent Dispose calls on one proxy, so the test and reset of the
            // pointer and the flag happen as one step.
            lock (this)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        // Ownership is cleared before the delete call, so a repeated Dispose
                        // cannot issue a second delete even if this one throws.
                        this.swigCMemOwn = false;
                        NativeBindings.delete_ILogParameterProxy(this.swigCPtr);
                    }
                    // The handle is zeroed whether or not this proxy owned the object, which marks
                    // it as disposed in both cases.
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                // After an explicit Dispose the finalizer has no work left, so it is removed from
                // the finalization queue.
                GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Equality means wrapping the same native address, even for distinct managed objects. A
        /// subclass proxy passes the type test and is matched on the upcast pointer stored in this
        /// base field.
        /// </summary>
        public override bool Equals(object obj)
        {
            bool flag;
            if ((obj != null) && (obj is ILogParameterProxy))
            {
                flag = ((ILogParameterProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
            }
            else
            {
                flag = false;
            }
            return flag;
        }

        /// <summary>
        /// Keeps only the low 32 bits of the address, so equal addresses always give equal hashes.
        /// For example, address 0x100000010 hashes to 16.
        /// </summary>
        public override int GetHashCode()
        {
            return (int) this.swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// The native call returns a number that is cast directly to LogParameterTypeProxy. The
        /// error check comes after the call, so a native failure is raised as an exception instead
        /// of being returned as a value.
        /// </summary>
        public virtual LogParameterTypeProxy getLogParameterType()
        {
            LogParameterTypeProxy proxy = (LogParameterTypeProxy) NativeBindings.ILogParameterProxy_getLogParameterType(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// iObj may be null, and ToHandle then sends a zero handle. A zero result gives null.
        /// Otherwise the proxy is built with ownership false, so disposing it leaves the native
        /// object to whoever owns iObj. The getters that follow use the same pattern.
        /// </summary>
        public static ILogFileParameterProxy getLogFileParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogFileParameter(ToHandle(iObj));
            ILogFileParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogFileParameterProxy(ptr, false);
            // The proxy is created before this check, so when a native error is pending it is
            // dropped and never returned.
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the antenna-height view, or null when the native side gives back zero.
        /// </summary>
        public static ILogAntennaHeightParameterProxy getLogAntennaHeightParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogAntennaHeightParameter(ToHandle(iObj));
            ILogAntennaHeightParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogAntennaHeightParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the duration view, again non-owning.
        /// </summary>
        public static ILogDurationParameterProxy getLogDurationParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogDurationParameter(ToHandle(iObj));
            ILogDurationParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogDurationParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the interval view, or null on a zero pointer.
        /// </summary>
        public static ILogIntervalParameterProxy getLogIntervalParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogIntervalParameter(ToHandle(iObj));
            ILogIntervalParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogIntervalParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// The point-code view returned here exposes getCode and setCode.
        /// </summary>
        public static ILogPointCodeParameterProxy getLogPointCodeParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogPointCodeParameter(ToHandle(iObj));
            ILogPointCodeParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogPointCodeParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// The point-name view returned here exposes getName and setName.
        /// </summary>
        public static ILogPointNameParameterProxy getLogPointNameParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogPointNameParameter(ToHandle(iObj));
            ILogPointNameParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogPointNameParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the start-time view, non-owning.
        /// </summary>
        public static ILogStartTimeParameterProxy getLogStartTimeParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogStartTimeParameter(ToHandle(iObj));
            ILogStartTimeParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogStartTimeParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the fast-static-time view, or null on a zero pointer.
        /// </summary>
        public static ILogFastStaticTimeParameterProxy getLogFastStaticTimeParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogFastStaticTimeParameter(ToHandle(iObj));
            ILogFastStaticTimeParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogFastStaticTimeParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// Returns the diagnostic view, non-owning.
        /// </summary>
        public static ILogDiagnosticParameterProxy getLogDiagnosticParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogDiagnosticParameter(ToHandle(iObj));
            ILogDiagnosticParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogDiagnosticParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        /// <summary>
        /// The view returned here exposes getBaseInfo and setBaseInfo.
        /// </summary>
        public static ILogPostProcessingAssessmentParameterProxy getLogPostProcessingAssessmentParameter(ILogParameterProxy iObj)
        {
            IntPtr ptr = NativeBindings.ILogParameterProxy_getLogPostProcessingAssessmentParameter(ToHandle(iObj));
            ILogPostProcessingAssessmentParameterProxy proxy = (ptr == IntPtr.Zero) ? null : new ILogPostProcessingAssessmentParameterProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }
    }
}
