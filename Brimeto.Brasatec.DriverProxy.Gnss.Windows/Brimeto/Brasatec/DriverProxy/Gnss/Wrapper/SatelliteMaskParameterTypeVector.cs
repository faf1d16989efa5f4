/*
 * Wraps a native vector of SatelliteMaskParameterTypeProxy values as a .NET collection that
 * supports indexing and foreach. Count and the indexer call size and getitem, which run the native
 * call and then rethrow any exception left pending by native code. The nested enumerator steps
 * through indices by calling back into the indexer. Native memory is released at most once, and
 * only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    public class SatelliteMaskParameterTypeVector : global::System.Collections.Generic.IEnumerable<SatelliteMaskParameterTypeProxy>, global::System.Collections.IEnumerable {
        /// <summary>
        /// Held in a HandleRef so the garbage collector cannot reclaim this wrapper while a native
        /// call is still using the pointer.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// Set by the public constructor; cleared before the native delete so a second Dispose or
        /// the finalizer cannot free the vector again.
        /// </summary>
        protected bool swigCMemOwn;
        internal SatelliteMaskParameterTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        /// <summary>
        /// A null wrapper yields a zero handle, so the native side receives a null pointer instead
        /// of the call failing in managed code.
        /// </summary>
        internal static HandleRef GetCPtr(SatelliteMaskParameterTypeVector obj) {
            if (obj != null) {
                return obj.swigCPtr;
            }
            else {
                return new HandleRef(null, global::System.IntPtr.Zero);
            }
        }
        
        ~SatelliteMaskParameterTypeVector() {
            Dispose();
        }
        
        /// <summary>
        /// Under the lock, ownership is dropped before the native delete and the handle is zeroed
        /// afterwards; a wrapper that does not own the vector only forgets its pointer.
        /// SuppressFinalize stops the finalizer from repeating the work.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SatelliteMaskParameterTypeVector(swigCPtr);;
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        public SatelliteMaskParameterTypeProxy this[int index] {
            get {
                return getitem(index);
            }
        }
        
        public int Count {
            get {
                // The uint returned by size is cast without a check, so a count above int.MaxValue
                // would come out negative.
                return (int)size();
            }
        }
        
        global::System.Collections.Generic.IEnumerator<SatelliteMaskParameterTypeProxy> global::System.Collections.Generic.IEnumerable<SatelliteMaskParameterTypeProxy>.GetEnumerator() {
            return new SatelliteMaskParameterTypeVectorEnumerator(this);
        }
        
        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new SatelliteMaskParameterTypeVectorEnumerator(this);
        }
        
        /// <summary>
        /// This public overload returns the concrete enumerator, so foreach uses it without going
        /// through the interface.
        /// </summary>
        public SatelliteMaskParameterTypeVectorEnumerator GetEnumerator() {
            return new SatelliteMaskParameterTypeVectorEnumerator(this);
        }
        
        // Type-safe enumerator
        public sealed class SatelliteMaskParameterTypeVectorEnumerator : global::System.Collections.Generic.IEnumerator<SatelliteMaskParameterTypeProxy>
        {
            private SatelliteMaskParameterTypeVector collectionRef;
            private int currentIndex;
            /// <summary>
            /// Holds the element read by the most recent successful MoveNext; Current returns it
            /// without another native call.
            /// </summary>
            private object currentObject;
            
            public SatelliteMaskParameterTypeVectorEnumerator(SatelliteMaskParameterTypeVector collection) {
                collectionRef = collection;
                Reset();
            }
            
            public SatelliteMaskParameterTypeProxy Current {
                get {
                    // Index -1 is the position before the first element, both after construction
                    // and after Reset.
                    if (currentIndex == -1) {
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    }
                    // The count is fetched again on each read of Current, so shrinking the native
                    // vector can make Current throw even though MoveNext succeeded.
                    if (currentIndex > collectionRef.Count - 1) {
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    }
                    return (SatelliteMaskParameterTypeProxy)currentObject;
                }
            }
            
            object global::System.Collections.IEnumerator.Current {
                get {
                    return Current;
                }
            }
            
            /// <summary>
            /// The size is re-read on every step, so changes to the native vector during iteration
            /// change where it stops. For 2 elements, the calls succeed for indices 0 and 1, and
            /// the third call returns false with the index left at 1, so Current still returns the
            /// second element.
            /// </summary>
            public bool MoveNext() {
                int size = collectionRef.Count;
                bool moveOkay = (currentIndex+1 < size);
                if (moveOkay) {
                    currentIndex++;
                    currentObject = collectionRef[currentIndex];
                }
                return moveOkay;
            }
            
            public void Reset() {
                currentIndex = -1;
                currentObject = null;
            }

            /// <summary>
            /// No native memory belongs to the enumerator, so disposing it only rewinds it.
            /// </summary>
            public void Dispose() {
                currentIndex = -1;
                currentObject = null;
            }
        }

        public uint size() {
            uint ret = global::App.Gnss.NativeBindings.SatelliteMaskParameterTypeVector_size(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        public SatelliteMaskParameterTypeProxy getitem(int index) {
            // Elements come back from native code as ints and are cast to
            // SatelliteMaskParameterTypeProxy once the pending-exception check has passed.
            int ret = global::App.Gnss.NativeBindings.SatelliteMaskParameterTypeVector_getitem(swigCPtr, index);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return (SatelliteMaskParameterTypeProxy)ret;
        }
        
        /// <summary>
        /// Allocates an empty native vector and takes ownership of it; a native failure is reported
        /// only after the pointer has been stored.
        /// </summary>
        public SatelliteMaskParameterTypeVector() : this(global::App.Gnss.NativeBindings.new_SatelliteMaskParameterTypeVector(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
    }
}
