/*
 * Exposes a native vector of BrasatecInterfaceTypeProxy values as a read-only .NET enumerable.
 * Count and the indexer forward to size and getitem, and each of those makes one native call and
 * rethrows any pending native error. The nested enumerator walks the vector by index and reads
 * Count on every step, so each MoveNext costs a native size call plus a native getitem call.
 * Ownership and Dispose follow the same pattern as the other proxies: the native vector is deleted
 * only if this proxy owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    public class BrasatecInterfaceTypeVector : global::System.Collections.Generic.IEnumerable<BrasatecInterfaceTypeProxy>
 , global::System.Collections.IEnumerable
 {
        /// <summary>
        /// Native pointer wrapped in a HandleRef with this proxy as its wrapper, so the proxy stays
        /// reachable during native calls; it is zeroed by Dispose.
        /// </summary>
        private HandleRef swigCPtr;
        /// <summary>
        /// True only while this proxy must delete the native vector; Dispose clears it before the
        /// delete.
        /// </summary>
        protected bool swigCMemOwn;

        public BrasatecInterfaceTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        public static HandleRef getCPtr(BrasatecInterfaceTypeVector obj) {
            return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
        }

        ~BrasatecInterfaceTypeVector() {
            Dispose();
        }

        public virtual void Dispose() {
            lock(this) {
                if(swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        BrimetoBrasatecCommonPINVOKE.delete_BrasatecInterfaceTypeVector(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public BrasatecInterfaceTypeProxy this[int index]  {
            get {
                // There is no bounds check on the managed side; the index goes straight to the
                // native getitem.
                return getitem(index);
            }
        }

        public int Count {
            get {
                // The native size is unsigned, and the cast to int would turn a size above
                // int.MaxValue into a negative count.
                return (int)size();
            }
        }

        global::System.Collections.Generic.IEnumerator<BrasatecInterfaceTypeProxy> global::System.Collections.Generic.IEnumerable<BrasatecInterfaceTypeProxy>.GetEnumerator() {
            return new BrasatecInterfaceTypeVectorEnumerator(this);
        }

        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new BrasatecInterfaceTypeVectorEnumerator(this);
        }

        /// <summary>
        /// foreach binds to this public method, so it gets the sealed enumerator type directly
        /// rather than through the two interface methods above.
        /// </summary>
        public BrasatecInterfaceTypeVectorEnumerator GetEnumerator() {
            return new BrasatecInterfaceTypeVectorEnumerator(this);
        }

        // Type-safe enumerator
        public sealed class BrasatecInterfaceTypeVectorEnumerator : global::System.Collections.Generic.IEnumerator<BrasatecInterfaceTypeProxy> 
, global::System.Collections.IEnumerator
        {
            private BrasatecInterfaceTypeVector collectionRef;
            /// <summary>
            /// A value of -1 means before the first element; MoveNext moves it to the index of the
            /// cached current item.
            /// </summary>
            private int currentIndex;
            /// <summary>
            /// Holds the item fetched in MoveNext, so reading Current does not call getitem again.
            /// </summary>
            private object currentObject;

            public BrasatecInterfaceTypeVectorEnumerator(BrasatecInterfaceTypeVector collection) {
                collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }

            public BrasatecInterfaceTypeProxy Current {
              get {
                        // Count is read again on each access, so the finished error appears only
                        // when the vector now holds fewer than currentIndex + 1 items.
                        if (this.currentIndex == -1)
                        {
                          throw new global::System.InvalidOperationException("Enumeration not started.");
                        }
                        else if (this.currentIndex > this.collectionRef.Count - 1)
                        {
                          throw new global::System.InvalidOperationException("Enumeration finished.");
                        }
                        else
                        {
                          return (BrasatecInterfaceTypeProxy)this.currentObject;
                        }
              }
            }

            // Type-unsafe IEnumerator.Current
            object global::System.Collections.IEnumerator.Current {
              get {
                    return Current;
              }
            }

          public bool MoveNext() {
                    int count = collectionRef.Count;
                    // Example with Count 2: the first two calls move the index from -1 to 0 and
                    // then to 1, both returning true; the third call finds 2 < 2 is false, returns
                    // false and leaves the index at 1.
                    bool flag = this.currentIndex + 1 < count;
                    if (flag)
                    {
                      this.currentIndex++;
                      this.currentObject = this.collectionRef[this.currentIndex];
                    }
                    return flag;
          }

          public void Reset() {
                    this.currentIndex = -1;
                    this.currentObject = null;
          }

          /// <summary>
          /// Only rewinds, the same as Reset; the enumerator holds nothing native and leaves the
          /// vector itself untouched.
          /// </summary>
          public void Dispose() {
                    this.currentIndex = -1;
                    this.currentObject = null;
          }
        }

        public uint size() {
            uint ret = BrimetoBrasatecCommonPINVOKE.BrasatecInterfaceTypeVector_size(swigCPtr);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            return ret;
        }

        public BrasatecInterfaceTypeProxy getitem(int index) {
            int ret = BrimetoBrasatecCommonPINVOKE.BrasatecInterfaceTypeVector_getitem(swigCPtr, index);
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
            // The native call returns an int, which is cast to the element type.
            return (BrasatecInterfaceTypeProxy)ret;
        }

        /// <summary>
        /// Creates a new native vector that this proxy owns and deletes in Dispose.
        /// </summary>
        public BrasatecInterfaceTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_BrasatecInterfaceTypeVector(), true) {
            if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
        }
    }
}
