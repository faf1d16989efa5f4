/*
 * Managed wrappers around native GNSS objects that are reached through App.Gnss.NativeBindings.
 * Each wrapper keeps a HandleRef to its native object and a flag saying whether it owns that
 * object. Dispose, which the finalizer also runs, deletes an owned object once and then zeroes the
 * handle. Every call into NativeBindings is followed by a PendingException check, so an error
 * recorded on the native side is rethrown here as a managed exception after the call returns. The
 * two vector classes expose native lists through Count and an indexer, and their nested
 * enumerators walk those lists by index, fetching each element from native code as they move.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
    using System;

    /// <summary>  container class for the satellite list elements.</summary>
    public class SatelliteTypeVector : global::System.Collections.Generic.IEnumerable<SatelliteTypeProxy> {
        /// <summary>
        /// Handle to the native vector. The HandleRef's wrapper is this object, which keeps the
        /// wrapper reachable until a native call that takes the handle completes. Dispose replaces
        /// it with a zero handle.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        /// <summary>
        /// True when this wrapper must delete the native object. Dispose clears it before deleting,
        /// so the delete is issued at most once.
        /// </summary>
        protected bool swigCMemOwn;

        /// <summary>
        /// Wraps an existing native pointer. Pass true for cMemoryOwn only when this wrapper should
        /// delete the native vector on Dispose.
        /// </summary>
        internal SatelliteTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Gives native calls a handle for a wrapper that may be null: null maps to a zero handle
        /// instead of throwing.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetHandleRef(
            SatelliteTypeVector obj) {
            if ((obj == null)) {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
            else {
                return obj.swigCPtr;
            }
        }

        /// <summary>
        /// Runs for wrappers that were never disposed explicitly. It calls the same Dispose, so
        /// owned native memory is still released.
        /// </summary>
        ~SatelliteTypeVector() {
            Dispose();
        }

        /// <summary>
        /// Locks the wrapper so that two Dispose calls, including one from the finalizer, cannot
        /// both delete. It deletes only when the handle is non-zero and owned. Clearing swigCMemOwn
        /// and then zeroing the handle makes every later call a no-op, and SuppressFinalize keeps
        /// the finalizer from repeating the work.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (this.swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SatelliteTypeVector(this.swigCPtr);
                    }

                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(
                        null,
                        global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>  indexer to retrieve elements.</summary>
        /// <param name="index"> index of the element</param>
        /// <returns>
        /// element at the given index or throws an InvalidOperationException if the index is out of
        /// bounds.
        /// </returns>
        public SatelliteTypeProxy this[int index] {
            // Each read crosses into native code through getitem. An invalid index is reported by
            // the pending-exception check there, not by a managed bounds check.
            get { return getitem(index); }
        }

        /// <summary> contains the size of the list.</summary>
        /// <value> size of the list.</value>
        public int Count {
            // Narrows the unsigned native size to int with a plain cast. Enumerators read this on
            // every step, so each read is a native call.
            get { return (int)size(); }
        }

        /// <summary>  Method to obtain an enumerator.</summary>
        /// <returns> enumerator instance.</returns>
        global::System.Collections.Generic.IEnumerator<SatelliteTypeProxy>
            global::System.Collections.Generic.IEnumerable<SatelliteTypeProxy>.GetEnumerator(
            ) {
            // Both interface forms return the same enumerator type as the public GetEnumerator, so
            // foreach and LINQ walk the vector in the same way.
            return new SatelliteTypeVectorEnumerator(this);
        }

        /// <summary>  Method to obtain an enumerator.</summary>
        /// <returns> enumerator instance.</returns>
        global::System.Collections.IEnumerator
            global::System.Collections.IEnumerable.GetEnumerator() {
            return new SatelliteTypeVectorEnumerator(this);
        }

        /// <summary>
        /// Strongly typed form that foreach binds to directly when the static type is
        /// SatelliteTypeVector.
        /// </summary>
        public SatelliteTypeVectorEnumerator GetEnumerator() {
            return new SatelliteTypeVectorEnumerator(this);
        }

        public uint size() {
            // Reads the element count from native code. Any error the native side recorded during
            // the call is rethrown before the value is returned.
            uint ret = global::App.Gnss.NativeBindings.SatelliteTypeVector_size(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }

        public SatelliteTypeProxy getitem(int index) {
            // The native element comes back as an int and is cast to SatelliteTypeProxy. The
            // pending-exception check runs first, so a failed lookup throws instead of returning a
            // value.
            int ret = global::App.Gnss.NativeBindings.SatelliteTypeVector_getitem(swigCPtr, index);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return (SatelliteTypeProxy)ret;
        }

        /// <summary>
        /// Creates a new empty native vector owned by this wrapper. A native error during creation
        /// is thrown after the handle has already been stored.
        /// </summary>
        public SatelliteTypeVector() : this(global::App.Gnss.NativeBindings.new_SatelliteTypeVector(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        /// <summary>  Enumerator class.</summary>
        public sealed class SatelliteTypeVectorEnumerator :
            global::System.Collections.Generic.IEnumerator<SatelliteTypeProxy> {
            /// <summary>
            /// Collection being walked. Count and the indexer are read through it on every step, so
            /// the enumerator sees changes to the native vector between moves.
            /// </summary>
            private SatelliteTypeVector collectionRef;
            /// <summary>
            /// -1 means before the first element. MoveNext raises it by one only while the result
            /// stays below Count.
            /// </summary>
            private int currentIndex;
            /// <summary>
            /// Element fetched by the last successful MoveNext. It is held as object and cast back
            /// in Current.
            /// </summary>
            private object currentObject;

            /// <summary>
            ///  creates a enumerator for the given collection.
            /// </summary>
            /// <param name="collection"> the collection to be enumerated.</param>
            public SatelliteTypeVectorEnumerator(SatelliteTypeVector collection) {
                this.collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }

            /// <summary> property to retirve current element.</summary>
            /// <value> currentl element</value>
            public SatelliteTypeProxy Current {
                get {
                    // Rejects reads of Current before the first MoveNext and after Reset or
                    // Dispose.
                    if ((currentIndex == -1)) {
                        throw new global::System.InvalidOperationException(
                            "Enumeration not started.");
                    }

                    // Count is read again here, so this branch fires only if the vector shrank
                    // below currentIndex + 1 since the last move. After MoveNext returns false,
                    // the index stays on the last element. Example with Count 2: two moves give
                    // indices 0 and 1, the third returns false and leaves index 1, and Current
                    // still returns element 1.
                    if ((currentIndex > (this.collectionRef.Count - 1))) {
                        throw new global::System.InvalidOperationException(
                            "Enumeration finished.");
                    }

                    return (SatelliteTypeProxy)currentObject;
                }
            }

            /// <summary>
            /// property to retrieve the object where the enumerator iterates upon.
            /// </summary>
            /// <value>current element.</value>
            global::System.Object global::System.Collections.IEnumerator.Current {
                get { return Current; }
            }

            /// <summary>  Method that permits to obtain the next element.</summary>
            /// <returns> boolean true if it was able to access next element</returns>
            public bool MoveNext() {
                // Count is read on every call. Example: with Count 3 and currentIndex 2, the test
                // 3 < 3 is false, and neither the index nor the cached element changes. With Count
                // 0, the first call returns false at once.
                int tmpSize = this.collectionRef.Count;
                bool tmpMove = (currentIndex + 1) < (tmpSize);
                if (tmpMove) {
                    currentIndex = currentIndex + 1;
                    // Fetches the element eagerly through the indexer, so a native error for this
                    // index is thrown from MoveNext rather than from Current.
                    currentObject = this.collectionRef[currentIndex];
                }

                return tmpMove;
            }

            /// <summary> initializes the enumerator.</summary>
            public void Reset() {
                // Returns to the before-first state, so the next MoveNext starts again at index 0.
                currentIndex = -1;
                currentObject = null;
            }

            /// <summary> IDisposable interface.</summary>
            public void Dispose() {
                // Puts the enumerator back into the not-started state. The collection and its
                // native vector are left untouched.
                currentIndex = -1;
                currentObject = null;
            }
        }
    }

    /// <summary>
    /// Update container for all satellite specific data. Each data set contains information about a
    /// unique satellite for one discrete time point.
    /// </summary>
    public class SatelliteUpdateProxy : global::System.IDisposable {
        /// <summary>
        /// Handle to the native update object. It is zeroed once Dispose has run.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        protected bool swigCMemOwn;

        /// <summary>
        /// Wraps an existing native pointer. cMemoryOwn decides whether Dispose deletes it.
        /// </summary>
        internal SatelliteUpdateProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandleRef(
            SatelliteUpdateProxy obj) {
            if ((obj == null)) {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
            else {
                return obj.swigCPtr;
            }
        }

        ~SatelliteUpdateProxy() {
            Dispose();
        }

        /// <summary>
        /// Same disposal rules as the vector: an owned object is deleted once under the lock, the
        /// handle is zeroed, and finalization is suppressed.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (this.swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SatelliteUpdateProxy(this.swigCPtr);
                    }

                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(
                        null,
                        global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Equality means the same native object: two wrappers are equal when their handles hold
        /// the same address, whatever their ownership flags. Null or another type gives false, and
        /// two disposed wrappers both hold zero, so they compare equal.
        /// </summary>
        public override bool Equals(object obj) {
            bool ret = false;
            if (obj as SatelliteUpdateProxy == null) {
                ret = false;
            }
            else if (
                (((SatelliteUpdateProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64())) {
                ret = true;
            }
            else {
                ret = false;
            }

            return ret;
        }

        public override int GetHashCode() {
            // Hashes the native address, so wrappers that Equals treats as equal get the same
            // hash.
            return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// Builds a native update object from the container's native pointer, taken through
        /// SatelliteContainerProxy.GetCPtr. This wrapper owns the result.
        /// </summary>
        public SatelliteUpdateProxy(SatelliteContainerProxy container)
            : this(global::App.Gnss.NativeBindings.new_SatelliteUpdateProxy(
                  SatelliteContainerProxy.GetCPtr(container)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        public virtual SatelliteContainerProxy getSatelliteContainer() {
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.SatelliteUpdateProxy_getSatelliteContainer(swigCPtr);
            // A zero pointer yields null. Otherwise the wrapper is built with cMemoryOwn false, so
            // disposing the returned container does not delete the native object.
            SatelliteContainerProxy ret = cPtr ==
                global::System.IntPtr.Zero
                ? null
                : new SatelliteContainerProxy(cPtr, false);
            // The wrapper is created before this check. On a native error it is dropped and the
            // exception is thrown instead.
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }
    }

    /// <summary>
    /// Stores a list of LogInfoContainers with meta information about all available logs that are stored.
    /// The meta information is a as specific as possible. Thus, the log type might be LOG_TYPE_SURVEY,
    /// the subtype LOG_SUBTYPE_STATIC. The file name depends on the dynamic settings. In certain cases,
    /// the size is unknown. In this case, the size defaults to 0.
    /// </summary>
    public class SessionListContainerProxy : global::System.IDisposable {
        /// <summary>
        /// Handle to the native session list. It is zeroed after Dispose.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        protected bool swigCMemOwn;

        internal SessionListContainerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandleRef(
            SessionListContainerProxy obj) {
            if ((obj == null)) {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
            else {
                return obj.swigCPtr;
            }
        }

        ~SessionListContainerProxy() {
            Dispose();
        }

        public virtual void Dispose() {
            lock (this) {
                if (this.swigCPtr.Handle != global::System.IntPtr.Zero) {
                    // Clearing the flag before the delete call keeps a repeated or concurrent
                    // Dispose from deleting again.
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SessionListContainerProxy(this.swigCPtr);
                    }

                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(
                        null,
                        global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Compares native addresses, so two wrappers over the same native list are equal, and null
        /// or another type gives false.
        /// </summary>
        public override bool Equals(object obj) {
            bool ret = false;
            if (obj as SessionListContainerProxy == null) {
                ret = false;
            }
            else if (
                (((SessionListContainerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64())) {
                ret = true;
            }
            else {
                ret = false;
            }

            return ret;
        }

        public override int GetHashCode() {
            return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// Builds a native list from the vector's native pointer via
        /// LogInfoContainerVector.GetCPtr. The new native object is owned by this wrapper.
        /// </summary>
        public SessionListContainerProxy(LogInfoContainerVector sessionInfoList)
            : this(global::App.Gnss.NativeBindings.new_SessionListContainerProxy__SWIG_0(
                  LogInfoContainerVector.GetCPtr(sessionInfoList)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        /// <summary>
        /// Creates an empty native list owned by this wrapper.
        /// </summary>
        public SessionListContainerProxy() : this(global::App.Gnss.NativeBindings.new_SessionListContainerProxy__SWIG_1(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        public LogInfoContainerVector getSessionInfo() {
            // Passes true as the ownership flag to LogInfoContainerVector, unlike the non-owning
            // wrappers returned by getSatelliteContainer and getAntennaHeightConfiguration.
            LogInfoContainerVector ret = new LogInfoContainerVector(global::App.Gnss.NativeBindings.SessionListContainerProxy_getSessionInfo(swigCPtr), true);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }

        /// <summary>
        /// Passes copyMe's handle to NativeBindings.@and and owns the pointer it returns. A null
        /// copyMe reaches native code as a zero handle through GetHandleRef.
        /// </summary>
        public SessionListContainerProxy(SessionListContainerProxy copyMe)
            : this(global::App.Gnss.NativeBindings.@and(GetHandleRef(copyMe)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        public void clearList() {
            // Native call that returns nothing. Errors recorded during the call are rethrown right
            // after it.
            global::App.Gnss.NativeBindings.SessionListContainerProxy_clearList(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        public void addLogInfo(LogInfoContainerProxy logInfo) {
            // Hands the native pointer of logInfo, taken via LogInfoContainerProxy.GetCPtr, to the
            // native list. The caller's wrapper keeps its own ownership flag.
            global::App.Gnss.NativeBindings.SessionListContainerProxy_addLogInfo(swigCPtr, LogInfoContainerProxy.GetCPtr(logInfo));
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }
    }

    /// <summary>  container class for the SV Name list elements.</summary>
    public class StringVectorGNSS : global::System.Collections.Generic.IEnumerable<string> {
        /// <summary>
        /// Handle to the native string vector. It is zeroed once disposed.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        protected bool swigCMemOwn;

        /// <summary>
        /// Wraps an existing native pointer. cMemoryOwn decides whether Dispose deletes it.
        /// </summary>
        internal StringVectorGNSS(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandleRef(
            StringVectorGNSS obj) {
            if ((obj == null)) {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
            else {
                return obj.swigCPtr;
            }
        }

        ~StringVectorGNSS() {
            Dispose();
        }

        /// <summary>
        /// Same lock, owned-once delete and handle zeroing as the other wrappers in this namespace.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (this.swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_StringVectorGNSS(this.swigCPtr);
                    }

                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(
                        null,
                        global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>  indexer to retrieve elements.</summary>
        /// <param name="index"> index of the element</param>
        /// <returns>
        /// element at the given index or throws an InvalidOperationException if the index is out of
        /// bounds.
        /// </returns>
        public string this[int index] {
            // Each access calls native code through getitem. Nothing is cached on the managed
            // side.
            get { return getitem(index); }
        }

        /// <summary> contains the size of the list.</summary>
        /// <value> size of the list.</value>
        public int Count {
            // Plain cast of the unsigned native size to int. The enumerator reads it on every
            // step.
            get { return (int)size(); }
        }

        /// <summary>  Method to obtain an enumerator.</summary>
        /// <returns> enumerator instance.</returns>
        global::System.Collections.Generic.IEnumerator<string>
            global::System.Collections.Generic.IEnumerable<string>.GetEnumerator() {
            return new StringVectorGNSSEnumerator(this);
        }

        /// <summary>  Method to obtain an enumerator.</summary>
        /// <returns> enumerator instance.</returns>
        global::System.Collections.IEnumerator
            global::System.Collections.IEnumerable.GetEnumerator() {
            // Non-generic form returns the same enumerator as the typed forms.
            return new StringVectorGNSSEnumerator(this);
        }

        public StringVectorGNSSEnumerator GetEnumerator() {
            return new StringVectorGNSSEnumerator(this);
        }

        /// <summary> Gets the size of the list data set.</summary>
        /// <returns> size of the list.</returns>
        public uint size() {
            // Native count read, with any recorded native error rethrown before the value is
            // returned.
            uint ret = global::App.Gnss.NativeBindings.StringVectorGNSS_size(swigCPtr);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }

        /// <summary> Gets the element.</summary>
        /// <param name="index"> The index of the element which is to be gotten.</param>
        /// <returns>
        /// The data set of the element. An exception will be thrown if the index is invalid.
        /// </returns>
        public string getitem(int index) {
            // Returns the string produced by the native binding. Errors recorded natively are
            // thrown before it is returned.
            string ret = global::App.Gnss.NativeBindings.StringVectorGNSS_getitem(swigCPtr, index);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }

        /// <summary>
        /// Creates an empty native vector owned by this wrapper.
        /// </summary>
        public StringVectorGNSS() : this(global::App.Gnss.NativeBindings.new_StringVectorGNSS(), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        /// <summary>  Enumerator class.</summary>
        public sealed class StringVectorGNSSEnumerator :
            global::System.Collections.Generic.IEnumerator<string> {
            private StringVectorGNSS collectionRef;
            private int currentIndex;
            /// <summary>
            /// Typed as string, so Current returns it without a cast.
            /// </summary>
            private string currentObject;

            /// <summary>
            ///  creates a enumerator for the given collection.
            /// </summary>
            /// <param name="collection"> the collection to be enumerated.</param>
            public StringVectorGNSSEnumerator(StringVectorGNSS collection) {
                this.collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }

            /// <summary> property to retrieve current element.</summary>
            /// <value> currentl element</value>
            public string Current {
                get {
                    // Rejects reads before the first MoveNext and after Reset or Dispose.
                    if ((currentIndex == -1)) {
                        throw new global::System.InvalidOperationException(
                            "Enumeration not started.");
                    }

                    // Count is read again, as in the satellite enumerator, so this throws only if
                    // the vector shrank since the last move.
                    if ((currentIndex > (this.collectionRef.Count - 1))) {
                        throw new global::System.InvalidOperationException(
                            "Enumeration finished.");
                    }

                    return currentObject;
                }
            }

            /// <summary>
            /// property to retrieve the object where the enumerator iterates upon.
            /// </summary>
            /// <value>current element.</value>
            global::System.Object global::System.Collections.IEnumerator.Current {
                get { return Current; }
            }

            /// <summary>  Method that permits to obtain the next element.</summary>
            /// <returns> boolean true if it was able to access next element</returns>
            public bool MoveNext() {
                // Example: with Count 2, calls walk indices 0 and 1. The third call sees 2 < 2 as
                // false and leaves index 1 and its string in place.
                int tmpSize = this.collectionRef.Count;
                bool tmpMove = (currentIndex + 1) < (tmpSize);
                if (tmpMove) {
                    currentIndex = currentIndex + 1;
                    // Eager fetch, so a native error for this index is thrown here rather than
                    // from Current.
                    currentObject = this.collectionRef[currentIndex];
                }

                return tmpMove;
            }

            /// <summary> initializes the enumerator.</summary>
            public void Reset() {
                // Back to before-first, so the next MoveNext starts at index 0.
                currentIndex = -1;
                currentObject = null;
            }

            /// <summary> IDisposable interface.</summary>
            public void Dispose() {
                // Resets the enumerator only. The native vector is not released here.
                currentIndex = -1;
                currentObject = null;
            }
        }
    }

    /// <summary>
    /// Stores Antenna configuration settings from GNSS-Devices. Currently for Survey Logging. Might be
    /// exteneded by other configurations in further versions.
    /// </summary>
    public class SurveyLogConfigurationProxy : global::System.IDisposable {
        /// <summary>
        /// Handle to the native survey configuration. It is zeroed after Dispose.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        protected bool swigCMemOwn;

        internal SurveyLogConfigurationProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetHandleRef(
            SurveyLogConfigurationProxy obj) {
            if ((obj == null)) {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
            else {
                return obj.swigCPtr;
            }
        }

        ~SurveyLogConfigurationProxy() {
            Dispose();
        }

        /// <summary>
        /// Same disposal rules as the other wrappers: delete once if owned, zero the handle,
        /// suppress finalization.
        /// </summary>
        public virtual void Dispose() {
            lock (this) {
                if (this.swigCPtr.Handle != global::System.IntPtr.Zero) {
                    if (swigCMemOwn) {
                        swigCMemOwn = false;
                        global::App.Gnss.NativeBindings.delete_SurveyLogConfigurationProxy(this.swigCPtr);
                    }

                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(
                        null,
                        global::System.IntPtr.Zero);
                }

                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Equal when both wrappers point at the same native address. Null or another type gives
        /// false.
        /// </summary>
        public override bool Equals(object obj) {
            bool ret = false;
            if (obj as SurveyLogConfigurationProxy == null) {
                ret = false;
            }
            else if (
                (((SurveyLogConfigurationProxy)obj).swigCPtr.Handle.ToInt64() ==
                 swigCPtr.Handle.ToInt64())) {
                ret = true;
            }
            else {
                ret = false;
            }

            return ret;
        }

        public override int GetHashCode() {
            return (int)swigCPtr.Handle.ToInt64();
        }

        /// <summary>
        /// Takes the antenna height configuration's handle via
        /// AntennaHeightConfigurationProxy.GetHandle and owns the new native object.
        /// </summary>
        public SurveyLogConfigurationProxy(AntennaHeightConfigurationProxy antennaHeightConfiguration)
            : this(global::App.Gnss.NativeBindings.new_SurveyLogConfigurationProxy(
                  AntennaHeightConfigurationProxy.GetHandle(
                      antennaHeightConfiguration)), true) {
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }

        public AntennaHeightConfigurationProxy getAntennaHeightConfiguration() {
            // A zero pointer yields null. Otherwise the returned wrapper is non-owning, so
            // disposing it leaves the native configuration in place.
            global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.SurveyLogConfigurationProxy_getAntennaHeightConfiguration(swigCPtr);
            AntennaHeightConfigurationProxy ret =
                cPtr ==
                global::System.IntPtr.Zero
                    ? null
                    : new AntennaHeightConfigurationProxy(
                        cPtr,
                        false);
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
            return ret;
        }

        public void setAntennaHeightConfiguration(
            AntennaHeightConfigurationProxy antennaHeightConfiguration) {
            // Passes the configuration's handle to native code. The caller's wrapper and its
            // ownership flag are not changed here.
            global::App.Gnss.NativeBindings.SurveyLogConfigurationProxy_setAntennaHeightConfiguration(swigCPtr, AntennaHeightConfigurationProxy.GetHandle(antennaHeightConfiguration));
            if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) {
                throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
            }
        }
    }
}
