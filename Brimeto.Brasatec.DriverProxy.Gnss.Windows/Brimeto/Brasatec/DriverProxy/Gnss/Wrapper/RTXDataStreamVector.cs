/*
 * Wraps a native vector of RTX data stream values as a .NET collection that can be read by index
 * or by foreach, with every access going through NativeBindings on the held native pointer. Count
 * and the indexer forward to size and getitem, and each of these checks the native
 * pending-exception slot after the call and rethrows what it finds. The nested enumerator walks
 * indices from 0 to Count-1 by calling back into the indexer. The native vector is deleted at most
 * once, by Dispose or the finalizer, and only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    public class RTXDataStreamVector : global::System.Collections.Generic.IEnumerable<RTXDataStreamProxy>, global::System.Collections.IEnumerable {
        /// <summary>
        /// Native pointer, held in a HandleRef so this wrapper stays reachable for the length of
        /// each native call that receives it.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True when this wrapper must delete the native vector; the public constructor sets it,
        /// and Dispose clears it before deleting.
        /// </summary>
        protected bool swigCMemOwn;
        internal RTXDataStreamVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }
        
        /// <summary>
        /// Returns a zero handle for a null wrapper, so native calls get a null pointer rather than
        /// a NullReferenceException being raised here.
        /// </summary>
        internal static HandleRef GetCPtr(RTXDataStreamVector obj) {
            if (obj != null) {
                return obj.swigCPtr;
            }
            else {
                return new HandleRef(null, global::System.IntPtr.Zero);
            }
        }
        
        /// <summary>
        /// The finalizer and an explicit Dispose share one path; the zeroed handle makes whichever
        /// runs second do nothing.
        /// </summary>
        ~RTXDataStreamVector() {
            Dispose();
        }
        
        /// <summary>
        /// The lock orders concurrent callers; ownership is cleared before the delete and the
        /// handle zeroed after it, so a repeated call can never free the same native vector twice.
        /// A non-owning wrapper only drops its handle.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_RTXDataStreamVector(swigCPtr);;
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        public RTXDataStreamProxy this[int index] {
            get {
                return getitem(index);
            }
        }
        
        public int Count {
            get {
                // size returns uint and the cast is unchecked, so a native size above int.MaxValue
                // would appear here as a negative count.
                return (int)size();
            }
        }
        
        global::System.Collections.Generic.IEnumerator<RTXDataStreamProxy> global::System.Collections.Generic.IEnumerable<RTXDataStreamProxy>.GetEnumerator() {
            return new RTXDataStreamVectorEnumerator(this);
        }
        
        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new RTXDataStreamVectorEnumerator(this);
        }
        
        /// <summary>
        /// The public, strongly typed overload lets foreach use this enumerator directly rather
        /// than through the interface.
        /// </summary>
        public RTXDataStreamVectorEnumerator GetEnumerator() {
            return new RTXDataStreamVectorEnumerator(this);
        }
        
        // Type-safe enumerator
        public sealed class RTXDataStreamVectorEnumerator : global::System.Collections.Generic.IEnumerator<RTXDataStreamProxy>
        {
            private RTXDataStreamVector collectionRef;
            private int currentIndex;
            /// <summary>
            /// Caches the element fetched by the last successful MoveNext, so Current makes no
            /// getitem call of its own.
            /// </summary>
            private object currentObject;
            
            public RTXDataStreamVectorEnumerator(RTXDataStreamVector collection) {
                collectionRef = collection;
                Reset();
            }
            
            public RTXDataStreamProxy Current {
                get {
                    // Index -1 means MoveNext has not yet succeeded since construction or Reset.
                    if (currentIndex == -1) {
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    }
                    // Count is queried again here, so a vector that shrank after the last MoveNext
                    // makes Current throw.
                    if (currentIndex > collectionRef.Count - 1) {
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    }
                    return (RTXDataStreamProxy)currentObject;
                }
            }
            
            object global::System.Collections.IEnumerator.Current {
                get {
                    return Current;
                }
            }
            
            /// <summary>
            /// Count is read on every call, so growth or shrinkage of the native vector between
            /// steps moves the end point. With 3 elements, the calls succeed at indices 0, 1 and 2,
            /// and the fourth returns false while leaving the index at 2, so Current still yields
            /// the last element.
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
            /// The enumerator holds no native resource, so disposing it only resets its position.
            /// </summary>
            public void Dispose() {
                currentIndex = -1;
                currentObject = null;
            }
        }

        public uint size() {
            uint ret = global::App.Gnss.NativeBindings.RTXDataStreamVector_size(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        public RTXDataStreamProxy getitem(int index) {
            // The native call returns each element as an int, which is cast to RTXDataStreamProxy
            // after the pending-exception check.
            int ret = global::App.Gnss.NativeBindings.RTXDataStreamVector_getitem(swigCPtr, index);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            return (RTXDataStreamProxy)ret;
        }
        
        /// <summary>
        /// Creates an empty native vector owned by this wrapper; any exception raised by native
        /// code is checked only after the base constructor has stored the pointer.
        /// </summary>
        public RTXDataStreamVector() : this(global::App.Gnss.NativeBindings.new_RTXDataStreamVector(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException)
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
        }
        
    }
}
