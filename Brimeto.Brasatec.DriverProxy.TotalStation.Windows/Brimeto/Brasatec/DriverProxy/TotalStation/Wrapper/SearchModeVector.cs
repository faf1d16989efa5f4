namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{

    using System;
    using System.Runtime.InteropServices;
    using System.Collections;
    using System.Collections.Generic;

    public class SearchModeVector : global::System.Collections.IEnumerable, global::System.Collections.Generic.IEnumerable<SearchModeProxy>
    {
        private HandleRef swigCPtr;
        protected bool swigCMemOwn;

        internal SearchModeVector(global::System.IntPtr cPtr, bool cMemoryOwn)
        {
            swigCMemOwn = cMemoryOwn;
            swigCPtr = new HandleRef(this, cPtr);
        }

        internal static HandleRef GetHandleRef(SearchModeVector obj)
        {
            if (obj != null)
            {
                return obj.swigCPtr;
            }
            return new HandleRef(null, global::System.IntPtr.Zero);
        }

        ~SearchModeVector()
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
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_SearchModeVector(swigCPtr);
                    }
                    swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        public SearchModeVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_SearchModeVector(), true)
        {
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public uint size()
        {
            uint ret = global::TotalStationCalibration.NativeBindings.CSharp_SearchModeVector_size(swigCPtr);
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return ret; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }

        public SearchModeProxy getitem(int index)
        {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_SearchModeVector_getitem(swigCPtr, index);
            if (!global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) { return (SearchModeProxy)ret; } throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }


        public SearchModeProxy this[int index]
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

        IEnumerator<SearchModeProxy> System.Collections.Generic.IEnumerable<SearchModeProxy>.GetEnumerator()
        {
            return new SearchModeVectorEnumerator(this);
        }

        IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return new SearchModeVectorEnumerator(this);
        }

        public SearchModeVectorEnumerator GetEnumerator()
        {
            return new SearchModeVectorEnumerator(this);
        }

        // Type-safe enumerator
        public sealed class SearchModeVectorEnumerator : System.Collections.IEnumerator, System.Collections.Generic.IEnumerator<SearchModeProxy>
        {
            private SearchModeVector collectionRef;
            private int currentIndex;
            private object currentObject;

            public SearchModeVectorEnumerator(SearchModeVector collection)
            {
                collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }


            public SearchModeProxy Current
            {
                get
                {
                    if (currentIndex == -1)
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    if (currentIndex > collectionRef.Count - 1)
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    return (SearchModeProxy)currentObject;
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
