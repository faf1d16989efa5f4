/*
 * Wraps a native post-processing assessment info object and exposes read-only figures from it.
 * These are horizontal and vertical values, the number of used satellites, the logging duration,
 * and code and carrier values. It is a subclass of ILogInfoProxy, keeps its own pointer next to
 * the upcast pointer given to the base, and uses its own pointer for every getter. Each getter
 * reads one number from native code and rethrows any pending native error before returning it.
 * When owned, Dispose deletes the object through the assessment delete call, then calls the
 * ILogInfoProxy Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogPostProcessingAssessmentProxy : ILogInfoProxy
    {
        /// <summary>
        /// This type's own native pointer, distinct from any base field. It is used by equality,
        /// hashing and all six getters.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// The base receives the pointer produced by the native upcast, and this class keeps the
        /// unconverted one.
        /// </summary>
        internal ILogPostProcessingAssessmentProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogPostProcessingAssessmentProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef ToPostProcessingAssessmentHandle(ILogPostProcessingAssessmentProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        ~ILogPostProcessingAssessmentProxy()
        {
            this.Dispose();
        }

        public override void Dispose()
        {
            lock (this)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    if (base.swigCMemOwn)
                    {
                        // The ownership flag is cleared before deleting, so the ILogInfoProxy
                        // Dispose called afterwards sees it already off.
                        base.swigCMemOwn = false;
                        NativeBindings.delete_ILogPostProcessingAssessmentProxy(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
                base.Dispose();
            }
        }

        public override bool Equals(object obj)
        {
            bool flag;
            if ((obj != null) && (obj is ILogPostProcessingAssessmentProxy))
            {
                // Two proxies are equal when they wrap the same assessment object address.
                flag = ((ILogPostProcessingAssessmentProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
            }
            else
            {
                flag = false;
            }
            return flag;
        }

        public override int GetHashCode()
        {
            // The low 32 bits of the address form the hash. For example, address 0x200000005 gives
            // 5.
            return (int) this.swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// Returns the native value as is. If the native call left an error pending, the exception
        /// replaces the value.
        /// </summary>
        public virtual double getCurrentHorizontal()
        {
            double d = NativeBindings.ILogPostProcessingAssessmentProxy_getCurrentHorizontal(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return d;
        }

        /// <summary>
        /// Same pattern as getCurrentHorizontal, for the vertical value.
        /// </summary>
        public virtual double getCurrentVertical()
        {
            double d = NativeBindings.ILogPostProcessingAssessmentProxy_getCurrentVertical(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return d;
        }

        /// <summary>
        /// Returns an int straight from native code, with no range checking on this side.
        /// </summary>
        public virtual int getNumberOfUsedSatellites()
        {
            int num = NativeBindings.ILogPostProcessingAssessmentProxy_getNumberOfUsedSatellites(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return num;
        }

        /// <summary>
        /// The duration comes back as a double, unconverted.
        /// </summary>
        public virtual double getCurrentLoggingDuration()
        {
            double d = NativeBindings.ILogPostProcessingAssessmentProxy_getCurrentLoggingDuration(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return d;
        }

        /// <summary>
        /// Returns a double here, unlike the string code of the point-code parameter proxy.
        /// </summary>
        public virtual double getCode()
        {
            double d = NativeBindings.ILogPostProcessingAssessmentProxy_getCode(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return d;
        }

        /// <summary>
        /// Reads the carrier value the same way. A pending native error is thrown instead of
        /// returning it.
        /// </summary>
        public virtual double getCarrier()
        {
            double d = NativeBindings.ILogPostProcessingAssessmentProxy_getCarrier(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return d;
        }
    }
}
