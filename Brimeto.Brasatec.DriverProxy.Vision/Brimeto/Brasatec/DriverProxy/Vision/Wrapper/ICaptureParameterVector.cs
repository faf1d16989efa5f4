/*
 * Wraps a natively held vector of capture-parameter proxies as a managed IList, forwarding every
 * operation to a NativeMethods call on the stored handle. After each native call the code checks
 * NativeMethods.ErrorState and rethrows any pending native error as a managed exception, so a
 * failure surfaces at the call that caused it. The wrapper deletes the native vector on Dispose or
 * finalization only when it owns it. Elements returned by the indexer or CopyTo are proxies
 * created with cMemoryOwn false over native elements. Enumeration uses the nested enumerator,
 * which snapshots Count and stops once the size changes.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    using CameraFeatures;
    
    public class ICaptureParameterVector : IDisposable, System.Collections.IEnumerable, System.Collections.Generic.IList<ICaptureParameterProxy> {
        /// <summary>
        /// True when this wrapper must delete the native vector; Dispose clears it before deleting,
        /// so the delete runs at most once.
        /// </summary>
        protected bool swigCMemOwn;
        /// <summary>
        /// Handle to the native vector; HandleRef keeps this wrapper reachable for the duration of
        /// each native call. Dispose resets it to a zero handle.
        /// </summary>
        private HandleRef swigCPtr;
        
        /// <summary>
        /// Wraps an existing native pointer, and cMemoryOwn decides whether Dispose deletes it.
        /// GetRange and Repeat pass true because each receives a newly built native vector.
        /// </summary>
        internal ICaptureParameterVector(IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new HandleRef(this, cPtr);
        }
        
        /// <summary>
        /// Returns a zero handle for null, so a null vector passed to AddRange, InsertRange,
        /// SetRange or the copy constructor reaches native code as a null pointer rather than
        /// throwing here.
        /// </summary>
        internal static HandleRef GetCPtr(ICaptureParameterVector obj) {
            return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
        }
        
        ~ICaptureParameterVector() {
            Dispose();
        }
        
        /// <summary>
        /// Deletes the native vector only when the handle is nonzero and owned, then zeroes the
        /// handle. A second call finds the zero handle and only suppresses finalization again.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if ((this.swigCPtr.Handle != IntPtr.Zero)) {
                    if (this.swigCMemOwn) {
                        this.swigCMemOwn = false;
                        NativeMethods.delete_ICaptureParameterVector(this.swigCPtr);
                    }
                    this.swigCPtr = new HandleRef(null, IntPtr.Zero);
                }
                GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Creates an empty owned native vector through the parameterless constructor, then appends
        /// each element with Add. The foreach cast throws InvalidCastException for any element that
        /// is not an ICaptureParameterProxy.
        /// </summary>
        public ICaptureParameterVector(System.Collections.ICollection c) : 
                this() {
            if ((c == null)) {
                throw new ArgumentNullException("c");
            }
            foreach (ICaptureParameterProxy element in c) {
                this.Add(element);
            }
        }
        
        public bool IsFixedSize {
            get {
                return false;
            }
        }
        
        public bool IsReadOnly {
            get {
                return false;
            }
        }
        
        /// <summary>
        /// The getter returns a proxy from getitem that does not own the native element; the setter
        /// forwards to setitem.
        /// </summary>
        public ICaptureParameterProxy this[int index] {
            get {
                return getitem(index);
            }
            set {
                setitem(index, value);
            }
        }
        
        /// <summary>
        /// The setter rejects values below the current Count, so with Count 3 a value of 2 throws.
        /// A negative value is less than any size and throws before the uint cast.
        /// </summary>
        public int Capacity {
            get {
                return ((int)(capacity()));
            }
            set {
                if ((value < size()))
                    throw new ArgumentOutOfRangeException("Capacity");
                reserve(((uint)(value)));
            }
        }
        
        /// <summary>
        /// Narrows the native unsigned size to int.
        /// </summary>
        public int Count {
            get {
                return ((int)(size()));
            }
        }
        
        public bool IsSynchronized {
            get {
                return false;
            }
        }
        
        public void CopyTo(ICaptureParameterProxy[] array) {
            this.CopyTo(0, array, 0, this.Count);
        }
        
        public void CopyTo(ICaptureParameterProxy[] array, int arrayIndex) {
            this.CopyTo(0, array, arrayIndex, this.Count);
        }
        
        /// <summary>
        /// All arguments are validated before anything is written. For example, with Count 5, index
        /// 2 and count 4, index + count is 6, which exceeds 5, so it throws. Elements are read with
        /// getitemcopy rather than the indexer.
        /// </summary>
        public void CopyTo(int index, ICaptureParameterProxy[] array, int arrayIndex, int count) {
            if ((array == null)) {
                throw new ArgumentNullException("array");
            }
            if ((index < 0)) {
                throw new ArgumentOutOfRangeException("index", "Value is less than zero");
            }
            if ((arrayIndex < 0)) {
                throw new ArgumentOutOfRangeException("arrayIndex", "Value is less than zero");
            }
            if ((count < 0)) {
                throw new ArgumentOutOfRangeException("count", "Value is less than zero");
            }
            if ((array.Rank > 1)) {
                throw new ArgumentException("Multi dimensional array.", "array");
            }
            if (((index + count) > this.Count) 
                        || ((arrayIndex + count) > array.Length)) {
                throw new ArgumentException("Number of elements to copy is too large.");
            }
            for (int i = 0; (i < count); i++) {
                array.SetValue(this.getitemcopy((index + i)), (arrayIndex + i));
            }
        }
        
        /// <summary>
        /// This explicit interface version, the non-generic one and the public GetEnumerator all
        /// return the same enumerator type over this vector.
        /// </summary>
        System.Collections.Generic.IEnumerator<ICaptureParameterProxy> System.Collections.Generic.IEnumerable<ICaptureParameterProxy>.GetEnumerator() {
            return new ICaptureParameterVectorEnumerator(this);
        }
        
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
            return new ICaptureParameterVectorEnumerator(this);
        }
        
        public ICaptureParameterVectorEnumerator GetEnumerator() {
            return new ICaptureParameterVectorEnumerator(this);
        }
        
        // Type-safe enumerator
        /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
        /// whenever the collection is modified. This has been done for changes in the size of the
        /// collection but not when one of the elements of the collection is modified as it is a bit
        /// tricky to detect unmanaged code that modifies the collection under our feet.
        public sealed class ICaptureParameterVectorEnumerator : System.Collections.IEnumerator, System.Collections.Generic.IEnumerator<ICaptureParameterProxy> {
            /// <summary>
            /// The vector being enumerated, read through its Count and indexer on every step.
            /// </summary>
            private ICaptureParameterVector collectionRef;
            /// <summary>
            /// Starts at -1, meaning MoveNext has not been called yet.
            /// </summary>
            private int currentIndex;
            /// <summary>
            /// Element fetched by the last successful MoveNext. It is null before the start and
            /// after a failed MoveNext, and Current treats null as an error.
            /// </summary>
            private object currentObject;
            /// <summary>
            /// Count captured at construction; MoveNext and Reset compare against it to detect size
            /// changes.
            /// </summary>
            private int currentSize;
            
            public ICaptureParameterVectorEnumerator(ICaptureParameterVector collection) {
                this.collectionRef = collection;
                this.currentIndex = -1;
                this.currentObject = null;
                this.currentSize = collectionRef.Count;
            }
            
            // Type-safe iterator Current
            public ICaptureParameterProxy Current {
                // The checks run in order: index -1 means not started, an index past the snapshot
                // end means finished, and a null cached element throws "Collection modified.",
                // which also happens after MoveNext has returned false.
                get {
                    if ((this.currentIndex == -1))
                        throw new InvalidOperationException("Enumeration not started.");
                    if ((this.currentIndex > (this.currentSize - 1)))
                        throw new InvalidOperationException("Enumeration finished.");
                    if ((this.currentObject == null))
                        throw new InvalidOperationException("Collection modified.");
                    return ((ICaptureParameterProxy)(this.currentObject));
                }
            }
            
            // Type-unsafe IEnumerator.Current
            object System.Collections.IEnumerator.Current {
                get {
                    return this.Current;
                }
            }
            
            /// <summary>
            /// Advances only if the next index is below the current Count and Count still equals
            /// the snapshot. For example, with a snapshot of 4, an Add raises Count to 5 and
            /// MoveNext returns false even though elements remain.
            /// </summary>
            public bool MoveNext() {
                int size = this.collectionRef.Count;
                bool moveOkay = ((this.currentIndex + 1) < size) 
                            && (size == this.currentSize);
                if (moveOkay) {
                    this.currentIndex++;
                    this.currentObject = this.collectionRef[this.currentIndex];
                }
                else {
                    this.currentObject = null;
                }
                return moveOkay;
            }
            
            /// <summary>
            /// Rewinds first and checks the size afterwards, so the enumerator is already reset
            /// when it throws.
            /// </summary>
            public void Reset() {
                this.currentIndex = -1;
                this.currentObject = null;
                if ((this.collectionRef.Count != this.currentSize)) {
                    throw new InvalidOperationException("Collection modified.");
                }
            }
            
            /// <summary>
            /// Returns the enumerator to the not-started state; it holds no native resources of its
            /// own.
            /// </summary>
            public void Dispose() {
                this.currentIndex = -1;
                this.currentObject = null;
            }
        }
        
        /// <summary>
        /// Like every native-forwarding member below, this checks ErrorState right after the call
        /// and throws the pending error.
        /// </summary>
        public void Clear() {
            NativeMethods.ICaptureParameterVector_Clear(this.swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void Add(ICaptureParameterProxy x) {
            NativeMethods.ICaptureParameterVector_Add(this.swigCPtr, ICaptureParameterProxy.getCPtr(x));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        private uint size() {
            uint ret = NativeMethods.ICaptureParameterVector_size(this.swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        private uint capacity() {
            uint ret = NativeMethods.ICaptureParameterVector_capacity(this.swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        private void reserve(uint n) {
            NativeMethods.ICaptureParameterVector_reserve(this.swigCPtr, n);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Creates and owns an empty native vector. The error check runs after the chained
        /// constructor has already stored the pointer.
        /// </summary>
        public ICaptureParameterVector() : 
                this(NativeMethods.new_ICaptureParameterVector__SWIG_0(), true) {
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// The native side builds a new vector from other, and this wrapper owns the result.
        /// </summary>
        public ICaptureParameterVector(ICaptureParameterVector other) : 
                this(NativeMethods.new_ICaptureParameterVector__SWIG_1(ICaptureParameterVector.GetCPtr(other)), true) {
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Passes capacity as a signed int directly to native code, without the range check the
        /// Capacity setter applies.
        /// </summary>
        public ICaptureParameterVector(int capacity) : 
                this(NativeMethods.new_ICaptureParameterVector__SWIG_2(capacity), true) {
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Builds the proxy before checking ErrorState, so on error the proxy is dropped and the
        /// exception is thrown. A zero pointer yields null.
        /// </summary>
        private ICaptureParameterProxy getitemcopy(int index) {
            IntPtr cPtr = NativeMethods.ICaptureParameterVector_getitemcopy(this.swigCPtr, index);
            ICaptureParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ICaptureParameterProxy(cPtr, false);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        /// <summary>
        /// The indexer and the enumerator both read elements through this method, each getting a
        /// new proxy without ownership.
        /// </summary>
        private ICaptureParameterProxy getitem(int index) {
            IntPtr cPtr = NativeMethods.ICaptureParameterVector_getitem(this.swigCPtr, index);
            ICaptureParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ICaptureParameterProxy(cPtr, false);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        private void setitem(int index, ICaptureParameterProxy val) {
            NativeMethods.ICaptureParameterVector_setitem(this.swigCPtr, index, ICaptureParameterProxy.getCPtr(val));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// values is passed as a native handle; a null vector becomes a zero handle through
        /// GetCPtr.
        /// </summary>
        public void AddRange(ICaptureParameterVector values) {
            NativeMethods.ICaptureParameterVector_AddRange(this.swigCPtr, ICaptureParameterVector.GetCPtr(values));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Returns a new owned vector, so calling Dispose on the result deletes its native memory.
        /// A zero pointer gives null.
        /// </summary>
        public ICaptureParameterVector GetRange(int index, int count) {
            IntPtr cPtr = NativeMethods.ICaptureParameterVector_GetRange(this.swigCPtr, index, count);
            ICaptureParameterVector ret = (cPtr == IntPtr.Zero) ? null : new ICaptureParameterVector(cPtr, true);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public void Insert(int index, ICaptureParameterProxy x) {
            NativeMethods.ICaptureParameterVector_Insert(this.swigCPtr, index, ICaptureParameterProxy.getCPtr(x));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void InsertRange(int index, ICaptureParameterVector values) {
            NativeMethods.ICaptureParameterVector_InsertRange(this.swigCPtr, index, ICaptureParameterVector.GetCPtr(values));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void RemoveAt(int index) {
            NativeMethods.ICaptureParameterVector_RemoveAt(this.swigCPtr, index);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void RemoveRange(int index, int count) {
            NativeMethods.ICaptureParameterVector_RemoveRange(this.swigCPtr, index, count);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Static factory that builds a new owned native vector from value and count.
        /// </summary>
        public static ICaptureParameterVector Repeat(ICaptureParameterProxy value, int count) {
            IntPtr cPtr = NativeMethods.ICaptureParameterVector_Repeat(ICaptureParameterProxy.getCPtr(value), count);
            ICaptureParameterVector ret = (cPtr == IntPtr.Zero) ? null : new ICaptureParameterVector(cPtr, true);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public void Reverse() {
            NativeMethods.ICaptureParameterVector_Reverse__SWIG_0(this.swigCPtr);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void Reverse(int index, int count) {
            NativeMethods.ICaptureParameterVector_Reverse__SWIG_1(this.swigCPtr, index, count);
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        public void SetRange(int index, ICaptureParameterVector values) {
            NativeMethods.ICaptureParameterVector_SetRange(this.swigCPtr, index, ICaptureParameterVector.GetCPtr(values));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
        }
        
        /// <summary>
        /// Matching is done by native code on the element's handle; this wrapper and IndexOf,
        /// LastIndexOf and Remove add no comparison of their own.
        /// </summary>
        public bool Contains(ICaptureParameterProxy value) {
            bool ret = NativeMethods.ICaptureParameterVector_Contains(this.swigCPtr, ICaptureParameterProxy.getCPtr(value));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public int IndexOf(ICaptureParameterProxy value) {
            int ret = NativeMethods.ICaptureParameterVector_IndexOf(this.swigCPtr, ICaptureParameterProxy.getCPtr(value));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public int LastIndexOf(ICaptureParameterProxy value) {
            int ret = NativeMethods.ICaptureParameterVector_LastIndexOf(this.swigCPtr, ICaptureParameterProxy.getCPtr(value));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
        
        public bool Remove(ICaptureParameterProxy value) {
            bool ret = NativeMethods.ICaptureParameterVector_Remove(this.swigCPtr, ICaptureParameterProxy.getCPtr(value));
            if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
            return ret;
        }
    }
}
