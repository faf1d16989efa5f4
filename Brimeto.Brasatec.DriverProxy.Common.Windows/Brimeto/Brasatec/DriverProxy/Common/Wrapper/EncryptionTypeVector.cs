/*
 * Wraps a native vector of EncryptionTypeProxy values as a read-only IEnumerable. Lifetime follows
 * an ownership flag: an owned vector is deleted once, by Dispose or else by the finalizer, and the
 * handle is then zeroed. Every read crosses into native code and rethrows any exception the native
 * side left pending. Enumeration is index-based through Count and the indexer and reads the size
 * again on each step.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    public class EncryptionTypeVector : IEnumerable<EncryptionTypeProxy>, IEnumerable
    {
        /// <summary>
        /// Zero after Dispose; methods called after that pass a null pointer to native code.
        /// </summary>
        private HandleRef swigCPtr;
        protected bool swigCMemOwn;

        /// <summary>
        /// Wraps an existing pointer; cMemoryOwn decides whether Dispose deletes the vector or only
        /// drops the reference to it.
        /// </summary>
        public EncryptionTypeVector(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(EncryptionTypeVector obj) => 
            (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;

        ~EncryptionTypeVector()
        {
            this.Dispose();
        }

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
                        BrimetoBrasatecCommonPINVOKE.delete_EncryptionTypeVector(this.swigCPtr);
                    }
                    // Zeroing happens for borrowed pointers too, so a disposed wrapper stops
                    // referring to native memory it never owned.
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                // Runs even when nothing was freed, so a disposed wrapper is not finalized later.
                GC.SuppressFinalize(this);
            }
        }

        public EncryptionTypeProxy this[int index] =>
            this.getitem(index);

        /// <summary>
        /// A native size of 5 comes back as uint 5 and is returned as int 5; each read is a fresh
        /// native call.
        /// </summary>
        public int Count =>
            ((int) this.size());

        IEnumerator<EncryptionTypeProxy> IEnumerable<EncryptionTypeProxy>.GetEnumerator() => 
            new EncryptionTypeVectorEnumerator(this);

        IEnumerator IEnumerable.GetEnumerator() => 
            new EncryptionTypeVectorEnumerator(this);

        /// <summary>
        /// The public overload lets foreach use the concrete enumerator directly; interface callers
        /// get the same type through the explicit overloads.
        /// </summary>
        public EncryptionTypeVectorEnumerator GetEnumerator() => 
            new EncryptionTypeVectorEnumerator(this);

        public uint size()
        {
            uint num = BrimetoBrasatecCommonPINVOKE.EncryptionTypeVector_size(this.swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return num;
        }

        public EncryptionTypeProxy getitem(int index)
        {
            // The int from native code is cast to EncryptionTypeProxy only after the pending check
            // passes, so a failed read throws instead of returning a value.
            int num = BrimetoBrasatecCommonPINVOKE.EncryptionTypeVector_getitem(this.swigCPtr, index);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return (EncryptionTypeProxy) num;
        }

        /// <summary>
        /// Allocates a native vector and takes ownership of it through the chained constructor.
        /// </summary>
        public EncryptionTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_EncryptionTypeVector(), true)
        {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
        }

        public sealed class EncryptionTypeVectorEnumerator : IEnumerator<EncryptionTypeProxy>, IDisposable, IEnumerator
        {
            private int currentIndex;
            private object currentObject;
            private EncryptionTypeVector theCollection;

            public EncryptionTypeVectorEnumerator(EncryptionTypeVector collection)
            {
                this.theCollection = collection;
                this.currentIndex = -1;
                this.currentObject = null;
            }

            public EncryptionTypeProxy Current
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
                    return (EncryptionTypeProxy) this.currentObject;
                }
            }

            object IEnumerator.Current =>
                this.Current;

            public bool MoveNext()
            {
                // Count is read again on every call; with three elements the index goes 0, 1, 2,
                // and the fourth call returns false with the index still at 2.
                bool flag = (this.currentIndex + 1) < this.theCollection.Count;
                if (flag)
                {
                    this.currentIndex++;
                    this.currentObject = this.theCollection[this.currentIndex];
                }
                return flag;
            }

            /// <summary>
            /// Returns to the before-start state, so Current throws until MoveNext succeeds again.
            /// </summary>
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
