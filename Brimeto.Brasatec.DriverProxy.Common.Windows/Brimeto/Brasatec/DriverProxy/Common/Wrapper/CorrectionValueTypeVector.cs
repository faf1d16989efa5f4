/*
 * Presents a native vector of CorrectionValueTypeProxy values as a read-only managed collection. A
 * HandleRef holds the native pointer, and a flag records whether this wrapper must free it;
 * Dispose deletes an owned vector once, or the finalizer does if Dispose was never called. Each
 * read is a P/Invoke call followed by a pending-exception check. The nested enumerator reads
 * through Count and the indexer, so every step of a loop calls native code.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    public class CorrectionValueTypeVector : IEnumerable<CorrectionValueTypeProxy>, IEnumerable
    {
        private HandleRef swigCPtr;
        /// <summary>
        /// True only when this wrapper must delete the native vector; constructing with it true for
        /// a pointer that is freed elsewhere would delete it twice.
        /// </summary>
        protected bool swigCMemOwn;

        public CorrectionValueTypeVector(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        /// <summary>
        /// A null wrapper maps to a zero handle, so native calls get a null pointer rather than a
        /// NullReferenceException here.
        /// </summary>
        public static HandleRef getCPtr(CorrectionValueTypeVector obj) => 
            (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;

        ~CorrectionValueTypeVector()
        {
            this.Dispose();
        }

        /// <summary>
        /// The ownership flag is cleared before the delete and the handle is zeroed after it, so
        /// any later call, including the finalizer's, does nothing; the lock stops two threads from
        /// deleting the same pointer.
        /// </summary>
        public virtual void Dispose()
        {
            object obj2 = this;
            lock (obj2)
            {
                if (this.swigCPtr.Handle != IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_CorrectionValueTypeVector(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }

        public CorrectionValueTypeProxy this[int index] =>
            this.getitem(index);

        public int Count =>
            ((int) this.size());

        IEnumerator<CorrectionValueTypeProxy> IEnumerable<CorrectionValueTypeProxy>.GetEnumerator() => 
            new CorrectionValueTypeVectorEnumerator(this);

        IEnumerator IEnumerable.GetEnumerator() => 
            new CorrectionValueTypeVectorEnumerator(this);

        public CorrectionValueTypeVectorEnumerator GetEnumerator() => 
            new CorrectionValueTypeVectorEnumerator(this);

        public uint size()
        {
            // Native errors are stored in a pending slot rather than thrown across the boundary,
            // so the slot must be checked right after the call and its exception rethrown.
            uint num = BrimetoBrasatecCommonPINVOKE.CorrectionValueTypeVector_size(this.swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return num;
        }

        public CorrectionValueTypeProxy getitem(int index)
        {
            int num = BrimetoBrasatecCommonPINVOKE.CorrectionValueTypeVector_getitem(this.swigCPtr, index);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return (CorrectionValueTypeProxy) num;
        }

        public CorrectionValueTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_CorrectionValueTypeVector(), true)
        {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
        }

        public sealed class CorrectionValueTypeVectorEnumerator : IEnumerator<CorrectionValueTypeProxy>, IDisposable, IEnumerator
        {
            private int currentIndex;
            private object currentObject;
            private CorrectionValueTypeVector theCollection;

            public CorrectionValueTypeVectorEnumerator(CorrectionValueTypeVector collection)
            {
                this.theCollection = collection;
                this.currentIndex = -1;
                this.currentObject = null;
            }

            /// <summary>
            /// With three elements, MoveNext moves the index to 0, 1 and 2 and returns true; a
            /// fourth call finds 3 &lt; 3 false, leaves the index at 2 and returns false, so
            /// Current still yields the last element. The 'finished' error appears only if Count
            /// has since dropped below index + 1.
            /// </summary>
            public CorrectionValueTypeProxy Current
            {
                get
                {
                    if (this.currentIndex == -1)
                    {
                        throw new InvalidOperationException("Enumeration not started.");
                    }
                    if (this.currentIndex > (this.theCollection.Count - 1))
                    {
                        throw new InvalidOperationException("Enumeration finished.");
                    }
                    return (CorrectionValueTypeProxy) this.currentObject;
                }
            }

            object IEnumerator.Current =>
                this.Current;

            public bool MoveNext()
            {
                // Count is fetched from native code on every call, so a vector that changes size
                // during the loop changes where it stops.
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

            public void Dispose()
            {
                this.currentIndex = -1;
                this.currentObject = null;
            }
        }
    }
}
