namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{

    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    using System.Collections.Generic;

    public class SearchParameterTypeVector : global::System.Collections.IEnumerable, global::System.Collections.Generic.IEnumerable<SearchParameterTypeProxy>
    {
        private HandleRef swigCPtr;
        protected bool swigCMemOwn;

        internal SearchParameterTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef GetHandleRef(SearchParameterTypeVector obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, global::System.IntPtr.Zero);
        }

        ~SearchParameterTypeVector()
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
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_SearchParameterTypeVector(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public SearchParameterTypeVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_SearchParameterTypeVector(), true)
        {
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public uint size()
        {
            uint ret = global::TotalStationCalibration.NativeBindings.CSharp_SearchParameterTypeVector_size(swigCPtr);
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return ret; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public SearchParameterTypeProxy getitem(int index)
        {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_SearchParameterTypeVector_getitem(swigCPtr, index);
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return (SearchParameterTypeProxy)ret; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }


        public SearchParameterTypeProxy this[int index]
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
                return (int)size();
            }
        }

        IEnumerator<SearchParameterTypeProxy> System.Collections.Generic.IEnumerable<SearchParameterTypeProxy>.GetEnumerator()
        {
            return new SearchParameterTypeVectorEnumerator(this);
        }

        IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return new SearchParameterTypeVectorEnumerator(this);
        }

        public SearchParameterTypeVectorEnumerator GetEnumerator()
        {
            return new SearchParameterTypeVectorEnumerator(this);
        }

        // Type-safe enumerator
        public sealed class SearchParameterTypeVectorEnumerator : System.Collections.IEnumerator, System.Collections.Generic.IEnumerator<SearchParameterTypeProxy>
        {
            private SearchParameterTypeVector collectionRef;
            private int currentIndex;
            private object currentObject;

            public SearchParameterTypeVectorEnumerator(SearchParameterTypeVector collection)
            {
                collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }


            public SearchParameterTypeProxy Current
            {
                get
                {
                    if (currentIndex == -1)
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    if (currentIndex > collectionRef.Count - 1)
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    return (SearchParameterTypeProxy)currentObject;
                }
            }

            object System.Collections.IEnumerator.Current
            {
                get
                {
                    return Current;
                }
            }

            public bool MoveNext()
            {
                int size = collectionRef.Count;
                bool moveOkay = (currentIndex + 1 < size);
                if (moveOkay)
                {
                    currentIndex++;
                    currentObject = collectionRef[currentIndex];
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
    }
}
