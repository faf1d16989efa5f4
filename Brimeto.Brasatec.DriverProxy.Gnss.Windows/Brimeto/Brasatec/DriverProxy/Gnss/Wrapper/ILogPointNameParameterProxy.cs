/*
 * Wraps a native point-name log parameter and adds reading and writing of its name string on top
 * of the base parameter proxy. It stores its own pointer as well as the upcast pointer kept by the
 * base class, and uses its own for every native call here. After each call it rethrows any pending
 * native error. When owned, Dispose deletes the object through the point-name delete call and then
 * lets the base Dispose zero its handle without freeing again.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using App.Gnss;

    public class ILogPointNameParameterProxy : ILogParameterProxy
    {
        /// <summary>
        /// Pointer of the point-name type itself. It hides the base field of the same name and is
        /// used for equality, hashing and the name accessors.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// The upcast pointer goes to the base class, and this class keeps the original one for its
        /// own calls.
        /// </summary>
        internal ILogPointNameParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogPointNameParameterProxy_SWIGUpcast(cPtr), cMemoryOwn)
        {
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef ToPointNameHandle(ILogPointNameParameterProxy obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, IntPtr.Zero);
        }

        ~ILogPointNameParameterProxy()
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
                        // Resetting the inherited ownership flag first stops the following base
                        // Dispose from issuing a second delete.
                        base.swigCMemOwn = false;
                        NativeBindings.delete_ILogPointNameParameterProxy(this.swigCPtr);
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
            if ((obj != null) && (obj is ILogPointNameParameterProxy))
            {
                // Matches only when both point-name pointers are the same address.
                flag = ((ILogPointNameParameterProxy) obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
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

        public virtual string getName()
        {
            string str = NativeBindings.ILogPointNameParameterProxy_getName(this.swigCPtr);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
            return str;
        }

        public virtual void setName(string name)
        {
            // The new name is passed straight to native code, and any native error is raised by
            // the check below.
            NativeBindings.ILogPointNameParameterProxy_setName(this.swigCPtr, name);
            if (NativeBindings.PendingException.HasPendingException)
            {
                throw NativeBindings.PendingException.TakePendingException();
            }
        }
    }
}
