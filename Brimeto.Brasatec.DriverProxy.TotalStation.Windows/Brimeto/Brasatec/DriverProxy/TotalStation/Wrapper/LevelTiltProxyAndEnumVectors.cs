/*
 * Wraps native vectors and a native tilt record in managed classes that hold a raw pointer, pass
 * every operation to NativeBindings, and free the native memory on Dispose or finalization when
 * they own it. Each of the three vector classes builds a read-only indexer and Count on its size
 * and getitem calls. A nested enumerator walks each vector by index and re-reads Count on each
 * step. LevelTiltProxy carries a tilt state and two doubles through getter and setter calls. After
 * each native call the wrapper checks NativeBindings.PendingException and throws any exception
 * queued there, so a native error surfaces right after the call that raised it.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
    using System;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Read-only, enumerable view of a native vector of laser pointer modes. No element is held on
    /// the managed side, so every read goes to native code.
    /// </summary>
    public class LaserPointerOperationModeVector : global::System.Collections.Generic.IEnumerable<LaserPointerOperationModeProxy>, global::System.Collections.IEnumerable {
        
        /// <summary>
        /// Native pointer paired with this wrapper. The HandleRef keeps the wrapper from being
        /// collected while a native call that uses it is running. Dispose sets it to a zero handle,
        /// which is how a second Dispose call is recognised.
        /// </summary>
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        
        /// <summary>
        /// True when this wrapper must delete the native vector. The public constructor sets it,
        /// and the internal one takes it from the caller. Dispose clears it before deleting, so the
        /// delete runs at most once.
        /// </summary>
        protected bool swigCMemOwn;

        /// <summary>
        /// Adopts an existing native pointer. Pass cMemoryOwn as false when something else frees
        /// it; Dispose then only drops the pointer.
        /// </summary>
        internal LaserPointerOperationModeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Gives native calls the pointer of obj, or a zero handle for null. A null argument
        /// therefore reaches native code as a null pointer instead of raising a managed
        /// NullReferenceException here.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(LaserPointerOperationModeVector obj) {
            if ((object)obj != null)
            {
                return obj.swigCPtr;
            }
            else
            {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
        }

        /// <summary>
        /// Runs only if Dispose was never called, because Dispose suppresses finalization. It frees
        /// an owned native vector that would otherwise never be deleted.
        /// </summary>
        ~LaserPointerOperationModeVector() {
            this.Dispose();
        }

        public virtual void Dispose() {
            // The lock serializes concurrent Dispose calls on this object, so two of them cannot
            // both pass the handle check and delete the same pointer.
            lock(this) {
                // A zero handle means the wrapper was already disposed or never had a pointer. In
                // that case only SuppressFinalize runs.
                if(this.swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        // The flag is cleared before the delete call. Even if that call throws, a
                        // later Dispose will not delete again.
                        this.swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_LaserPointerOperationModeVector(this.swigCPtr);
                    }
                    // The handle is zeroed for non-owning wrappers too, so after Dispose every
                    // method passes a null pointer to native code.
                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        /// <summary>
        /// Read-only. Each access makes a native getitem call, and the index is not range-checked
        /// on this side before it is sent.
        /// </summary>
        public LaserPointerOperationModeProxy this[int index]  {
            get {
                return getitem(index);
            }
        }
        
        /// <summary>
        /// Converts the native unsigned size to int. Each read is a fresh native call, so a loop
        /// that tests Count pays for that call on every pass.
        /// </summary>
        public int Count {
            get {
                return (int)size();
            }
        }
        
        /// <summary>
        /// Both interface forms return the same index-based enumerator as the public GetEnumerator.
        /// </summary>
        global::System.Collections.Generic.IEnumerator<LaserPointerOperationModeProxy> global::System.Collections.Generic.IEnumerable<LaserPointerOperationModeProxy>.GetEnumerator() {
            return new LaserPointerOperationModeVectorEnumerator(this);
        }
        
        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new LaserPointerOperationModeVectorEnumerator(this);
        }
        
        /// <summary>
        /// A public, strongly typed GetEnumerator lets foreach bind to the sealed enumerator
        /// directly rather than through the interface.
        /// </summary>
        public LaserPointerOperationModeVectorEnumerator GetEnumerator() {
            return new LaserPointerOperationModeVectorEnumerator(this);
        }
        /// <summary>
        /// Walks the vector by position from 0 to Count-1 and holds only a reference to the vector.
        /// It sees changes made to the native vector during iteration but does not detect them.
        /// </summary>
        public sealed class LaserPointerOperationModeVectorEnumerator :  global::System.Collections.IEnumerator, global::System.Collections.Generic.IEnumerator<LaserPointerOperationModeProxy> {
            private LaserPointerOperationModeVector collectionRef;
            /// <summary>
            /// A value of -1 means before the first element. MoveNext advances it one step at a
            /// time, and Reset and Dispose put it back.
            /// </summary>
            private int currentIndex;
            /// <summary>
            /// Element fetched by the last successful MoveNext, cached so that Current needs no
            /// getitem call. It is stored as object and cast back on read.
            /// </summary>
            private object currentObject;
            public LaserPointerOperationModeVectorEnumerator(LaserPointerOperationModeVector collection) {
                collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }
            
            public LaserPointerOperationModeProxy Current {
                get {
                    // A value of -1 covers both a fresh enumerator and one after Reset or Dispose.
                    if (currentIndex == -1) {
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    }
                    // Example: for a vector of 2, Current throws before the first MoveNext and
                    // returns elements 0 and 1 after the next two calls. Once MoveNext returns
                    // false the index stays at 1, so Current still returns element 1. This error
                    // appears only if the vector has since shrunk below the index.
                    if (currentIndex > this.collectionRef.Count - 1) {
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    }
                    return ((LaserPointerOperationModeProxy)currentObject);
                }
            }
            
            /// <summary>
            /// Boxes the enum value through the typed getter, so it throws the same errors.
            /// </summary>
            object global::System.Collections.IEnumerator.Current {
                get {
                    return Current;
                }
            }
            
            public bool MoveNext() {
                // Reads Count once per step. For an empty vector, 0 < 0 is false, so it returns
                // false at once and the index stays at -1.
                int size = this.collectionRef.Count;
                bool result = ((this.currentIndex + 1) < size);
                if (result) {
                    currentIndex++;
                    // Fetches the element eagerly so that Current does not have to call native
                    // code.
                    currentObject = this.collectionRef[currentIndex];
                }
                return result;
            }
            
            /// <summary>
            /// Returns to the start. The next MoveNext fetches element 0 again from the live
            /// vector.
            /// </summary>
            public void Reset() {
                this.currentIndex = (-1);
                currentObject = null;
            }
            /// <summary>
            /// Only resets the position. The enumerator owns no native memory and leaves the vector
            /// undisposed.
            /// </summary>
            public void Dispose() {
                this.currentIndex = (-1);
                currentObject = null;
            }
        }
        
        /// <summary>
        /// Creates a new native vector and takes ownership (true), so Dispose or the finalizer
        /// deletes it. The pending-exception check runs after the wrapper has been built from
        /// whatever pointer came back.
        /// </summary>
        public LaserPointerOperationModeVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_LaserPointerOperationModeVector(), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        /// <summary>
        /// Native element count as an unsigned value. A queued native exception is thrown in place
        /// of returning it.
        /// </summary>
        public uint size() {
            uint ret = global::TotalStationCalibration.NativeBindings.CSharp_LaserPointerOperationModeVector_size(swigCPtr);
            // Checking right after the call ties a native error to the call that raised it.
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        /// <summary>
        /// Sends the index to native code as given and returns the element's enum value.
        /// </summary>
        public LaserPointerOperationModeProxy getitem(int index) {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_LaserPointerOperationModeVector_getitem(swigCPtr, index);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            // Casting the native int to the enum does not validate it. A value with no named
            // member comes back as that raw number.
            return (LaserPointerOperationModeProxy)ret;
        }
    }

    /// <summary>
    /// Wraps a native record of a tilt state and two double values, trunnion and sighting. It uses
    /// the same pointer ownership and disposal pattern as the vector classes.
    /// </summary>
    public class LevelTiltProxy : global::System.IDisposable {
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        
        /// <summary>
        /// Set by the public constructors, all of which own what they create. The internal
        /// constructor lets callers wrap a pointer that is owned elsewhere.
        /// </summary>
        protected bool swigCMemOwn;

        internal LevelTiltProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Lets the copy constructor and native calls accept a null proxy as a zero pointer.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(LevelTiltProxy obj) {
            if ((object)obj != null)
            {
                return obj.swigCPtr;
            }
            else
            {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
        }

        /// <summary>
        /// Deletes an owned native record only when Dispose was skipped.
        /// </summary>
        ~LevelTiltProxy() {
            this.Dispose();
        }

        /// <summary>
        /// Same sequence as the vectors: lock, delete only if owned and non-zero, zero the handle,
        /// suppress finalization.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if(this.swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_LevelTiltProxy(this.swigCPtr);
                    }
                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }

        /// <summary>
        /// Equality is identity of the native pointer, not of the stored values. Two wrappers
        /// around the same native object are equal, and two disposed wrappers, both holding zero,
        /// are also equal.
        /// </summary>
        public override bool Equals(object obj) {
            // The is test returns false for null, so Equals(null) is false without a separate null
            // check.
            bool equals = (obj is LevelTiltProxy);
            if ((equals == true)) {
                equals = (((LevelTiltProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
            }
            return equals;
        }

        /// <summary>
        /// Uses the pointer value so that it agrees with Equals. In the default unchecked context
        /// the cast keeps the low 32 bits. Dispose zeroes the handle, so the hash becomes 0
        /// afterwards, and a proxy disposed while used as a set or dictionary key can no longer be
        /// found.
        /// </summary>
        public override int GetHashCode() {
            return ((int)this.swigCPtr.Handle.ToInt64());
        }

        /// <summary>
        /// The state goes to native code as its int value, and this wrapper owns the new native
        /// object.
        /// </summary>
        public LevelTiltProxy(TiltStateProxy state, double trunnion, double sighting) : this(global::TotalStationCalibration.NativeBindings.CSharp_new_LevelTiltProxy__SWIG_0((int)state, trunnion, sighting), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        /// <summary>
        /// Reads the native value on each call. Like the vector getitem, the returned int is cast
        /// to the enum without validation.
        /// </summary>
        public TiltStateProxy getTiltState() {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_getTiltState(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return (TiltStateProxy)ret;
        }
        
        /// <summary>
        /// Writes straight to the native object, so any other wrapper holding the same pointer sees
        /// the change.
        /// </summary>
        public void setTiltState(TiltStateProxy tiltState) {
            global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_setTiltState(swigCPtr, (int)tiltState);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        
        /// <summary>
        /// Reads the current trunnion value from native memory on each call; nothing is cached
        /// here.
        /// </summary>
        public double getTrunnion() {
            double ret = global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_getTrunnion(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        /// <summary>
        /// Stores the value natively with no range check on this side.
        /// </summary>
        public void setTrunnion(double trunnion) {
            global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_setTrunnion(swigCPtr, trunnion);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        
        /// <summary>
        /// Reads the current sighting value from native memory, as the trunnion getter does.
        /// </summary>
        public double getSighting() {
            double ret = global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_getSighting(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        
        /// <summary>
        /// Stores the value natively with no range check on this side.
        /// </summary>
        public void setSighting(double sighting) {
            global::TotalStationCalibration.NativeBindings.CSharp_LevelTiltProxy_setSighting(swigCPtr, sighting);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        
        /// <summary>
        /// Parameterless constructor. The initial state and values come from the native side.
        /// </summary>
        public LevelTiltProxy() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_LevelTiltProxy__SWIG_1(), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        /// <summary>
        /// Builds a native object from copyMe through the copy binding, and this wrapper owns the
        /// pointer it returns. A null copyMe reaches the binding as a zero pointer through GetCPtr.
        /// </summary>
        public LevelTiltProxy(LevelTiltProxy copyMe) : this(global::TotalStationCalibration.NativeBindings.CSharp_new_LevelTiltProxy__SWIG_2(LevelTiltProxy.GetCPtr(copyMe)), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
    }

    /// <summary>
    /// Read-only, enumerable view of a native vector of measurement modes. It follows the same
    /// pointer, disposal and pending-exception pattern as the laser pointer vector.
    /// </summary>
    public class MeasurementModeVector : global::System.Collections.Generic.IEnumerable<MeasurementModeProxy>, global::System.Collections.IEnumerable {
        
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        
        /// <summary>
        /// Decides whether Dispose deletes the native vector. It is set false before the delete so
        /// the delete runs once.
        /// </summary>
        protected bool swigCMemOwn;

        internal MeasurementModeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        /// <summary>
        /// Maps null to a zero handle for native calls.
        /// </summary>
        internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(MeasurementModeVector obj) {
            if ((object)obj != null)
            {
                return obj.swigCPtr;
            }
            else
            {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
        }

        ~MeasurementModeVector() {
            this.Dispose();
        }

        /// <summary>
        /// Serialized by the lock. Safe to call more than once because the zeroed handle skips the
        /// delete.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if(this.swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_MeasurementModeVector(this.swigCPtr);
                    }
                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        
        /// <summary>
        /// Each access is a native call, and the index is passed on unchecked.
        /// </summary>
        public MeasurementModeProxy this[int index]  {
            get {
                return getitem(index);
            }
        }
        
        /// <summary>
        /// Fresh native size on each read, converted from unsigned to int.
        /// </summary>
        public int Count {
            get {
                return (int)size();
            }
        }
        
        global::System.Collections.Generic.IEnumerator<MeasurementModeProxy> global::System.Collections.Generic.IEnumerable<MeasurementModeProxy>.GetEnumerator() {
            return new MeasurementModeVectorEnumerator(this);
        }
        
        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new MeasurementModeVectorEnumerator(this);
        }
        
        /// <summary>
        /// Gives foreach the typed enumerator without going through the interface.
        /// </summary>
        public MeasurementModeVectorEnumerator GetEnumerator() {
            return new MeasurementModeVectorEnumerator(this);
        }
        /// <summary>
        /// Index-based walk over the live native vector. Count and getitem are re-read as it goes.
        /// </summary>
        public sealed class MeasurementModeVectorEnumerator :  global::System.Collections.IEnumerator, global::System.Collections.Generic.IEnumerator<MeasurementModeProxy> {
            private MeasurementModeVector collectionRef;
            private int currentIndex;
            private object currentObject;
            public MeasurementModeVectorEnumerator(MeasurementModeVector collection) {
                collectionRef = collection;
                currentIndex = -1;
                currentObject = null;
            }
            
            public MeasurementModeProxy Current {
                get {
                    // Throws until the first successful MoveNext, and again after Reset.
                    if (currentIndex == -1) {
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    }
                    // Reached only if the vector shrank below the current index after the last
                    // MoveNext.
                    if (currentIndex > this.collectionRef.Count - 1) {
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    }
                    return ((MeasurementModeProxy)currentObject);
                }
            }
            
            object global::System.Collections.IEnumerator.Current {
                get {
                    return Current;
                }
            }
            
            /// <summary>
            /// Stops once the next index would reach Count. For an empty vector it returns false on
            /// the first call.
            /// </summary>
            public bool MoveNext() {
                int size = this.collectionRef.Count;
                bool result = ((this.currentIndex + 1) < size);
                if (result) {
                    currentIndex++;
                    currentObject = this.collectionRef[currentIndex];
                }
                return result;
            }
            
            /// <summary>
            /// Lets the same enumerator start over from element 0.
            /// </summary>
            public void Reset() {
                this.currentIndex = (-1);
                currentObject = null;
            }
            public void Dispose() {
                this.currentIndex = (-1);
                currentObject = null;
            }
        }
        
        /// <summary>
        /// Allocates a new native vector owned by this wrapper.
        /// </summary>
        public MeasurementModeVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_MeasurementModeVector(), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        /// <summary>
        /// Any queued native exception is thrown before the count is returned.
        /// </summary>
        public uint size() {
            uint ret = global::TotalStationCalibration.NativeBindings.CSharp_MeasurementModeVector_size(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        /// <summary>
        /// Casts the native int to the enum without checking that it is defined.
        /// </summary>
        public MeasurementModeProxy getitem(int index) {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_MeasurementModeVector_getitem(swigCPtr, index);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return (MeasurementModeProxy)ret;
        }
    }

    /// <summary>
    /// Read-only, enumerable view of a native vector of measurement parameter types. It uses the
    /// same wrapper pattern as the two vector classes above.
    /// </summary>
    public class MeasurementParameterTypeVector : global::System.Collections.Generic.IEnumerable<MeasurementParameterTypeProxy>, global::System.Collections.IEnumerable {
        
        private global::System.Runtime.InteropServices.HandleRef swigCPtr;
        
        /// <summary>
        /// Ownership flag that Dispose clears before deleting the native vector.
        /// </summary>
        protected bool swigCMemOwn;

        internal MeasurementParameterTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
            this.swigCMemOwn = cMemoryOwn;
            this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
        }

        internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(MeasurementParameterTypeVector obj) {
            if ((object)obj != null)
            {
                return obj.swigCPtr;
            }
            else
            {
                return new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
            }
        }

        ~MeasurementParameterTypeVector() {
            this.Dispose();
        }

        /// <summary>
        /// Locks, deletes only an owned non-zero pointer, then zeroes the handle so later calls do
        /// nothing.
        /// </summary>
        public virtual void Dispose() {
            lock(this) {
                if(this.swigCPtr.Handle != global::System.IntPtr.Zero)
                {
                    if (this.swigCMemOwn)
                    {
                        this.swigCMemOwn = false;
                        global::TotalStationCalibration.NativeBindings.CSharp_delete_MeasurementParameterTypeVector(this.swigCPtr);
                    }
                    this.swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
                }
                global::System.GC.SuppressFinalize(this);
            }
        }
        /// <summary>
        /// The index goes to native code unchecked, and each read is a separate native call.
        /// </summary>
        public MeasurementParameterTypeProxy this[int index]  {
            get {
                return getitem(index);
            }
        }
        
        /// <summary>
        /// Unsigned native size converted to int on every read.
        /// </summary>
        public int Count {
            get {
                return (int)size();
            }
        }
        
        global::System.Collections.Generic.IEnumerator<MeasurementParameterTypeProxy> global::System.Collections.Generic.IEnumerable<MeasurementParameterTypeProxy>.GetEnumerator() {
            return new MeasurementParameterTypeVectorEnumerator(this);
        }
        
        global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
            return new MeasurementParameterTypeVectorEnumerator(this);
        }
        
        public MeasurementParameterTypeVectorEnumerator GetEnumerator() {
            return new MeasurementParameterTypeVectorEnumerator(this);
        }
        /// <summary>
        /// Walks positions 0 to Count-1 of the live vector. Its state is only an index and the last
        /// fetched element.
        /// </summary>
        public sealed class MeasurementParameterTypeVectorEnumerator :  global::System.Collections.IEnumerator, global::System.Collections.Generic.IEnumerator<MeasurementParameterTypeProxy> {
            private MeasurementParameterTypeVector collectionRef;
            private int currentIndex;
            private object currentObject;
            public MeasurementParameterTypeVectorEnumerator(MeasurementParameterTypeVector collection) {
                collectionRef = collection;
                currentObject = null;
                currentIndex = -1;
            }
            
            public MeasurementParameterTypeProxy Current {
                get {
                    if (currentIndex == -1) {
                        throw new global::System.InvalidOperationException("Enumeration not started.");
                    }
                    // As in the other enumerators, this holds only when the vector lost elements
                    // after the last MoveNext.
                    if (currentIndex > this.collectionRef.Count - 1) {
                        throw new global::System.InvalidOperationException("Enumeration finished.");
                    }
                    return ((MeasurementParameterTypeProxy)currentObject);
                }
            }
            
            object global::System.Collections.IEnumerator.Current {
                get {
                    return Current;
                }
            }
            
            /// <summary>
            /// Advances only while the next index is below the freshly read Count, then fetches
            /// that element.
            /// </summary>
            public bool MoveNext() {
                int size = this.collectionRef.Count;
                bool result = ((this.currentIndex + 1) < size);
                if (result) {
                    currentIndex++;
                    currentObject = this.collectionRef[currentIndex];
                }
                return result;
            }
            
            public void Reset() {
                this.currentIndex = (-1);
                currentObject = null;
            }
            /// <summary>
            /// Clears the position only. The vector itself stays alive and undisposed.
            /// </summary>
            public void Dispose() {
                this.currentIndex = (-1);
                currentObject = null;
            }
        }
        
        /// <summary>
        /// Creates and owns a new native vector, then throws any exception queued during its
        /// creation.
        /// </summary>
        public MeasurementParameterTypeVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_MeasurementParameterTypeVector(), true) {
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
        }
        
        /// <summary>
        /// Returns the native count, or throws if the native call queued an exception.
        /// </summary>
        public uint size() {
            uint ret = global::TotalStationCalibration.NativeBindings.CSharp_MeasurementParameterTypeVector_size(swigCPtr);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return ret;
        }
        /// <summary>
        /// Fetches one element by index and returns it cast to the enum.
        /// </summary>
        public MeasurementParameterTypeProxy getitem(int index) {
            int ret = global::TotalStationCalibration.NativeBindings.CSharp_MeasurementParameterTypeVector_getitem(swigCPtr, index);
            if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
            return (MeasurementParameterTypeProxy)ret;
        }
    }
}
