/*
 * Wraps a native point-name log info object and exposes its name for reading only, as a subclass
 * of ILogInfoProxy. It keeps its own pointer next to the upcast pointer passed to the base
 * constructor, and calls the native getter through its own pointer. After the call it rethrows any
 * pending native error. When owned, Dispose deletes the object through the point-name info delete
 * call, then calls the ILogInfoProxy Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogPointNameProxy : ILogInfoProxy
    {
        private HandleRef swigCPtr;
        /// <summary>
        /// The base constructor gets the pointer returned by the native upcast, and this class
        /// keeps the unconverted one for its own calls.
        /// </summary>
        internal ILogPointNameProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogPointNameProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef ToPointNameProxyHandle(ILogPointNameProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        ~ILogPointNameProxy()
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
                        // The ownership flag is turned off before deleting, so the ILogInfoProxy
                        // Dispose called afterwards sees it cleared.
                        base.swigCMemOwn = false;
                        NativeBindings.delete_ILogPointNameProxy(this.swigCPtr);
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
            if ((obj != null) && (obj is ILogPointNameProxy))
            {
                // Equality rests on this type's own pointer value.
                flag = ((ILogPointNameProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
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

        /// <summary>
        /// Unlike the point-name parameter proxy, this type offers no setter.
        /// </summary>
        public virtual string getName()
        {
            string str = NativeBindings.ILogPointNameProxy_getName(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return str;
        }
    }
}
