/*
 * Exposes a native vector of CountryCodeProxy values to managed code as a read-only enumerable.
 * Each wrapper holds the native pointer plus an ownership flag. The parameterless constructor
 * allocates and owns a new vector, while the pointer constructor wraps one whose owner the caller
 * names. Reads go through size and getitem, each checking for a pending native exception, and the
 * nested enumerator builds on Count and the indexer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    public class CountryCodeVector : IEnumerable<CountryCodeProxy>, IEnumerable
    {
        /// <summary>
        /// HandleRef keeps this wrapper reachable for the duration of each P/Invoke call that
        /// receives the pointer, so the finalizer cannot free it mid-call.
        /// </summary>
        private HandleRef swigCPtr;
        protected bool swigCMemOwn;

        /// <summary>
        /// Stores the pointer without copying the vector; pass false for cMemoryOwn when other code
        /// frees it.
        /// </summary>
        public CountryCodeVector(IntPtr cPtr, bool cMemoryOwn)
        {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(CountryCodeVector obj) => 
            (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;

        ~CountryCodeVector()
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
                        BrimetoBrasatecCommonPINVOKE.delete_CountryCodeVector(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }

        public CountryCodeProxy this[int index] =>
            this.getitem(index);

        /// <summary>
        /// Re-queried from native code on each access and narrowed from the unsigned native size to
        /// int.
        /// </summary>
        public int Count =>
            ((int) this.size());

        IEnumerator<CountryCodeProxy> IEnumerable<CountryCodeProxy>.GetEnumerator() => 
            new CountryCodeVectorEnumerator(this);

        IEnumerator IEnumerable.GetEnumerator() => 
            new CountryCodeVectorEnumerator(this);

        /// <summary>
        /// foreach binds to this public overload, so loops use the concrete enumerator; the
        /// explicit versions serve interface callers.
        /// </summary>
        public CountryCodeVectorEnumerator GetEnumerator() => 
            new CountryCodeVectorEnumerator(this);

        public uint size()
        {
            uint num = BrimetoBrasatecCommonPINVOKE.CountryCodeVector_size(this.swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return num;
        }

        public CountryCodeProxy getitem(int index)
        {
            // The element crosses the boundary as an int and becomes a CountryCodeProxy through an
            // explicit cast; the index is passed on without a managed check.
            int num = BrimetoBrasatecCommonPINVOKE.CountryCodeVector_getitem(this.swigCPtr, index);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
            return (CountryCodeProxy) num;
        }

        /// <summary>
        /// The chained constructor has already stored the new pointer with ownership before this
        /// check, so if it throws, any pointer that was returned is still released by the
        /// finalizer.
        /// </summary>
        public CountryCodeVector() : this(BrimetoBrasatecCommonPINVOKE.new_CountryCodeVector(), true)
        {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending)
            {
                throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            }
        }

        public sealed class CountryCodeVectorEnumerator : IEnumerator<CountryCodeProxy>, IDisposable, IEnumerator
        {
            private int currentIndex;
            private object currentObject;
            private CountryCodeVector theCollection;

            public CountryCodeVectorEnumerator(CountryCodeVector collection)
            {
                this.theCollection = collection;
                this.currentIndex = -1;
                this.currentObject = null;
            }

            public CountryCodeProxy Current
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
                    return (CountryCodeProxy) this.currentObject;
                }
            }

            object IEnumerator.Current =>
                this.Current;

            public bool MoveNext()
            {
                // Before the first call the index is -1, so the test is 0 < Count; an empty vector
                // returns false at once, and Current keeps throwing 'not started'.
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
