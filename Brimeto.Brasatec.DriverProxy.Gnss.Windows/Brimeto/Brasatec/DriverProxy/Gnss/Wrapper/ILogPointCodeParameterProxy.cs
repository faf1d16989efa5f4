/*
 * Wraps a native point-code log parameter and adds reading and writing of its code string on top
 * of the base parameter proxy. It keeps its own native pointer alongside the upcast pointer held
 * by the base class. Each accessor calls NativeBindings with its own pointer and then rethrows any
 * pending native error. When owned, Dispose frees the object through the point-code delete call,
 * then runs the base Dispose, which only zeroes its handle because the ownership flag is already
 * cleared.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogPointCodeParameterProxy : ILogParameterProxy
    {
        /// <summary>
        /// This type's own pointer, distinct from the base field of the same name. Equality,
        /// hashing and the code accessors all use this one.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// The base receives the pointer converted by the native upcast call, and this class keeps
        /// the original. Base methods and these methods each use the pointer matching their type.
        /// </summary>
        internal ILogPointCodeParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogPointCodeParameterProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef ToPointCodeHandle(ILogPointCodeParameterProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        ~ILogPointCodeParameterProxy()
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
                        // Clearing the shared flag here means the base Dispose called below only
                        // resets its handle and does not delete again.
                        base.swigCMemOwn = false;
                        NativeBindings.delete_ILogPointCodeParameterProxy(this.swigCPtr);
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
            if ((obj != null) && (obj is ILogPointCodeParameterProxy))
            {
                // Compares the point-code pointers, not the base ones.
                flag = ((ILogPointCodeParameterProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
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

        public virtual string getCode()
        {
            string str = NativeBindings.ILogPointCodeParameterProxy_getCode(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return str;
        }

        public virtual void setCode(string code)
        {
            // A native error raised by the set shows up only through the pending-exception check
            // that follows.
            NativeBindings.ILogPointCodeParameterProxy_setCode(this.swigCPtr, code);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
        }
    }
}
