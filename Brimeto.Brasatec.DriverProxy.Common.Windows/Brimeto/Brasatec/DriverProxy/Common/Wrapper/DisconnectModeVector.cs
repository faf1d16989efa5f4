/*
 * Lets managed code read and enumerate a native vector of DisconnectModeProxy values. The class
 * pairs a native pointer with an ownership flag and frees the vector once, through Dispose or the
 * finalizer. Its accessors forward to native calls and turn any pending native exception into a
 * thrown one. The nested enumerator keeps an index and a cached element and asks the vector for
 * Count and items on every step.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    public class DisconnectModeVector : IEnumerable<DisconnectModeProxy>, IEnumerable
    {
        private HandleRef swigCPtr;
        /// <summary>
        /// Cleared before the native delete so that a repeated Dispose cannot free the vector a
        /// second time.
        /// </summary>
        protected bool swigCMemOwn;

        public DisconnectModeVector(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        /// <summary>
        /// Static so it accepts null: a null wrapper yields a zero handle for native calls.
        /// </summary>
        public static HandleRef getCPtr(DisconnectModeVector obj) => 
            (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;

        /// <summary>
        /// Runs only when Dispose was not called, because Dispose suppresses finalization; it
        /// releases an owned vector that callers did not dispose.
        /// </summary>
        ~DisconnectModeVector()
        {
            this.Dispose();
        }

        public virtual void Dispose()
        {
            object obj2 = this;
            // Locking the wrapper itself serialises concurrent Dispose calls.
            lock (obj2)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_DisconnectModeVector(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Each access is a native call; no managed copy of the elements is kept.
        /// </summary>
        public DisconnectModeProxy this[int index] =>
            this.getitem(index);

        public int Count =>
            ((int) this.size());

        IEnumerator<DisconnectModeProxy> IEnumerable<DisconnectModeProxy>.GetEnumerator() => 
            new DisconnectModeVectorEnumerator(this);

        IEnumerator IEnumerable.GetEnumerator() => 
            new DisconnectModeVectorEnumerator(this);

        public DisconnectModeVectorEnumerator GetEnumerator() => 
            new DisconnectModeVectorEnumerator(this);

        public uint size()
        {
            // Native failures are recorded in a pending slot rather than thrown, so the check must
            // follow the call directly.
            uint num = BrimetoBrasatecCommonPINVOKE.DisconnectModeVector_size(this.swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return num;
        }

        public DisconnectModeProxy getitem(int index)
        {
            int num = BrimetoBrasatecCommonPINVOKE.DisconnectModeVector_getitem(this.swigCPtr, index);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return (DisconnectModeProxy) num;
        }

        public DisconnectModeVector() : this(BrimetoBrasatecCommonPINVOKE.new_DisconnectModeVector(), true)
        {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
        }

        public sealed class DisconnectModeVectorEnumerator : IEnumerator<DisconnectModeProxy>, IDisposable, IEnumerator
        {
            private int currentIndex;
            /// <summary>
            /// Holds the element read by the last successful MoveNext; Current casts it back
            /// instead of calling native code again.
            /// </summary>
            private object currentObject;
            private DisconnectModeVector theCollection;

            public DisconnectModeVectorEnumerator(DisconnectModeVector collection)
            {
                this.theCollection = collection;
                this.currentIndex = -1;
                this.currentObject = null;
            }

            public DisconnectModeProxy Current
            {
                get
                {
                    if (this.currentIndex == -1)
                    {
                        throw new InvalidOperationException("Enumeration not started.");
                    }
                    // After MoveNext returns false the index stays on the last element, so this
                    // throws only if the vector has since shrunk; with two items and index 1,
                    // Count dropping to 1 triggers it.
                    if (this.currentIndex > (this.theCollection.Count - 1))
                    {
                        throw new InvalidOperationException("Enumeration finished.");
                    }
                    return (DisconnectModeProxy) this.currentObject;
                }
            }

            object IEnumerator.Current =>
                this.Current;

            public bool MoveNext()
            {
                bool flag = (this.currentIndex + 1) < this.theCollection.Count;
                if (flag)
                {
                    this.currentIndex++;
                    this.currentObject = this.theCollection[this.currentIndex];
                }
                return flag;
            }

            public void Reset()
            {
                this.currentIndex = -1;
                this.currentObject = null;
            }

            /// <summary>
            /// Rewinds like Reset; the vector and its native memory are left alone.
            /// </summary>
            public void Dispose()
            {
                this.currentIndex = -1;
                this.currentObject = null;
            }
        }
    }
}
