/*
 * Wraps a native vector of radio-channel objects, held through the swigCPtr handle, as a read-only
 * .NET enumerable. Count and the indexer go through size and getitem. Each of those calls into
 * NativeBindings and then rethrows any exception the native side left pending. The enumerator
 * reads Count on every MoveNext and fetches each element through the indexer, so items are pulled
 * from native memory one at a time. Dispose, called directly or from the finalizer, frees the
 * native vector only when swigCMemOwn is set, then zeroes the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    using System;
    using System.Runtime.InteropServices;
    using System.Collections.Generic;

    public class IRadioChannelVector : System.Collections.Generic.IEnumerable<IRadioChannelProxy>, global::System.Collections.IEnumerable
    {
        /// <summary>
        /// Pairs the native pointer with this wrapper so the wrapper stays reachable while a native
        /// call uses the pointer; it is zeroed once disposed.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// True when this wrapper must free the native vector; it is cleared before the delete call
        /// so a second Dispose cannot delete it again.
        /// </summary>
        protected bool swigCMemOwn;

        internal IRadioChannelVector(global::System.IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Returns a zero handle for null, so callers can pass a missing vector to native functions
        /// without checking for null first.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetHandle(IRadioChannelVector obj)
        {
            return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~IRadioChannelVector()
        {
            Dispose();
        }

        public virtual void Dispose()
        {
            lock (this)
            {
                if (swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (swigCMemOwn)
                    {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_IRadioChannelVector(swigCPtr);
                    }

                    // The handle is zeroed even when not owned, so after disposal the outer check
                    // turns repeat calls into no-ops apart from SuppressFinalize.
                    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        public IRadioChannelProxy this[int index]
        {
            get
            {
                return getitem(index);
            }
        }

        public int Count
        {
            get
            {
                // Narrows the unsigned native size to int to fit the .NET Count contract.
                return (int)size();
            }
        }

        /// <summary>
        /// Walks the vector by index starting from -1 and holds no snapshot, so Count is read
        /// afresh on each step.
        /// </summary>
        public sealed class IRadioChannelVectorEnumerator : System.Collections.Generic.IEnumerator<IRadioChannelProxy>, global::System.Collections.IEnumerator
        {
            private IRadioChannelVector collectionRef;
            private int currentIndex;
            private object currentObject;

            public IRadioChannelVectorEnumerator(IRadioChannelVector collection)
            {
                this.collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }

            public IRadioChannelProxy Current
            {
                get
                {
                    {
                        if (currentIndex == -1)
                            throw new global::System.InvalidOperationException("Enumeration not started.");
                        
                        // MoveNext never moves past Count - 1, so this check fires only if the
                        // vector has shrunk below the current index.
                        if (currentIndex > this.collectionRef.Count - 1)
                            throw new global::System.InvalidOperationException("Enumeration finished.");
                        
                        return (IRadioChannelProxy)currentObject;
                    }
                }
            }

            object global::System.Collections.IEnumerator.Current
            {
                get
                {
                    return Current;
                }
            }

            public bool MoveNext()
            {
                int size = this.collectionRef.Count;
                // With Count 3 and the index at -1, three calls succeed (indices 0, 1, 2) and the
                // fourth returns false, leaving the index at 2.
                bool moveOkay = this.currentIndex + 1 < size;
                if (moveOkay)
                {
                    currentIndex++;
                    // Each step builds a fresh proxy through getitem, which passes false as the
                    // ownership flag.
                    currentObject = this.collectionRef[this.currentIndex];
                }

                return moveOkay;
            }

            public void Reset()
            {
                currentIndex = -1;
                currentObject = null;
            }

            public void Dispose()
            {
                currentIndex = -1;
                currentObject = null;
            }
        }

        global::System.Collections.Generic.IEnumerator<IRadioChannelProxy> global::System.Collections.Generic.IEnumerable<IRadioChannelProxy>.GetEnumerator()
        {
            return new IRadioChannelVectorEnumerator(this);
        }

        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() => new IRadioChannelVectorEnumerator(this);

        /// <summary>
        /// foreach over a variable of this type binds to this public overload and gets the concrete
        /// enumerator type instead of the interface.
        /// </summary>
        public IRadioChannelVector.IRadioChannelVectorEnumerator GetEnumerator()
        {
            return new IRadioChannelVectorEnumerator(this);
        }

        public uint size()
        {
            uint ret;
            ret = global::App.Gnss.NativeBindings.IRadioChannelVector_size(swigCPtr);
            // The native call signals failure by leaving a pending exception, so this check must
            // follow the call and come before ret is used.
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        public IRadioChannelProxy getitem(int index)
        {
            IRadioChannelProxy ret;
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IRadioChannelVector_getitem(swigCPtr, index);
            // A zero native pointer yields null rather than a proxy; the proxy is built before the
            // pending-exception check, so a failing lookup still throws.
            ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioChannelProxy(cPtr, false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            
            return ret;
        }

        /// <summary>
        /// Creates a native vector that this wrapper owns; the check below runs after the chained
        /// constructor has stored the pointer.
        /// </summary>
        public IRadioChannelVector() : this(global::App.Gnss.NativeBindings.new_IRadioChannelVector(), true)
        {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
    }
}
