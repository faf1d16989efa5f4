/*
 * Wraps a native post-processing assessment log parameter and lets callers read or replace its
 * base information. It keeps its own pointer next to the upcast pointer held by the base class,
 * and every native call here uses its own. The getter wraps the returned base-info pointer in a
 * non-owning PostProcessingBaseInfoProxy, or returns null when that pointer is zero. After each
 * call, any pending native error is rethrown. When owned, Dispose deletes the object and then runs
 * the base Dispose, which only resets its handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogPostProcessingAssessmentParameterProxy : ILogParameterProxy
    {
        /// <summary>
        /// Pointer to the post-processing assessment parameter itself, separate from the base field
        /// with the same name.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// The base class receives the upcast pointer, and this class keeps the original for its
        /// own calls.
        /// </summary>
        internal ILogPostProcessingAssessmentParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogPostProcessingAssessmentParameterProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef ToPostProcessingParameterHandle(ILogPostProcessingAssessmentParameterProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        ~ILogPostProcessingAssessmentParameterProxy()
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
                        // Clearing the inherited flag first keeps the base Dispose that follows
                        // from freeing the native object again.
                        base.swigCMemOwn = false;
                        NativeBindings.delete_ILogPostProcessingAssessmentParameterProxy(this.swigCPtr);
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
            if ((obj != null) && (obj is ILogPostProcessingAssessmentParameterProxy))
            {
                // Matches only when both proxies wrap the same post-processing parameter address.
                flag = ((ILogPostProcessingAssessmentParameterProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
            }
            else
            {
                flag = false;
            }
            return flag;
        }

        public override int GetHashCode()
        {
            return (int) this.swigCPtr.Handle.ToInt64();
        }

        public virtual PostProcessingBaseInfoProxy getBaseInfo()
        {
            IntPtr ptr = NativeBindings.ILogPostProcessingAssessmentParameterProxy_getBaseInfo(this.swigCPtr);
            // The result is built with ownership false, so disposing it never frees the base info,
            // which stays tied to this parameter's native object.
            PostProcessingBaseInfoProxy proxy = (ptr == IntPtr.Zero) ? null : new PostProcessingBaseInfoProxy(ptr, false);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return proxy;
        }

        public virtual void setBaseInfo(PostProcessingBaseInfoProxy baseInfo)
        {
            // The argument goes through PostProcessingBaseInfoProxy.GetHandleRef before the native
            // call, and a native error from the set is raised right after.
            NativeBindings.ILogPostProcessingAssessmentParameterProxy_setBaseInfo(this.swigCPtr, PostProcessingBaseInfoProxy.GetHandleRef(baseInfo));
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
        }
    }
}
