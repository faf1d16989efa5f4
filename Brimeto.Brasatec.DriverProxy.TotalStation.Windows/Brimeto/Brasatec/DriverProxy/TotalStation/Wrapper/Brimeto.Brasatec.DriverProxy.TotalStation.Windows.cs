/*
 * Wraps native objects in managed proxies: a list-like vector of 3D point proxies and an
 * angle-accuracy observation proxy. Each proxy holds a HandleRef to its native object and a flag
 * that says whether it owns that object. Dispose, also reached from the finalizer, deletes the
 * native object only when the proxy owns it, and then zeroes the handle. Every operation forwards
 * to a NativeBindings entry point and then checks PendingException, so an error raised on the
 * native side surfaces as a managed exception once the call returns. The vector's enumerator reads
 * elements through the indexer and detects changes in size by comparing the current count with the
 * count captured when it was created.
 */
#pragma warning disable 1591

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

/// <summary>
/// Implements IList by forwarding each member to the native vector behind swigCPtr. No element is
/// stored on the managed side, so every read crosses into native code.
/// </summary>
public class I3DPointVectorTS : IDisposable, System.Collections.IEnumerable
    , System.Collections.Generic.IList<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy>
{
  private HandleRef swigCPtr;
  /// <summary>
  /// Ownership flag. When it is false, Dispose only forgets the handle and leaves the native vector
  /// alive. GetRange, Repeat and the public constructors set it to true.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Adopts an existing native pointer. The caller's cMemoryOwn decides whether this wrapper will
  /// later delete that pointer.
  /// </summary>
  internal I3DPointVectorTS(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(I3DPointVectorTS obj) {
    // A null wrapper becomes a zero handle, which lets callers such as the copy constructor and
    // AddRange pass null through to native code without dereferencing it.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~I3DPointVectorTS() {
    Dispose();
  }

  public virtual void Dispose() {
    // Locks on the instance so that an explicit Dispose and the finalizer cannot both delete the
    // same native vector.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clears the flag before deleting, so a repeated Dispose finds either a zero handle or a
          // non-owning wrapper and makes no second delete call.
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_I3DPointVectorTS(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Runs even when the handle was already zero, so the finalizer is skipped after any call to
      // Dispose.
      GC.SuppressFinalize(this);
    }
  }


  /// <summary>
  /// Chains to the parameterless constructor to create an empty owned native vector, then appends
  /// each element in turn. An element of any other type fails the foreach cast with
  /// InvalidCastException.
  /// </summary>
  public I3DPointVectorTS(System.Collections.ICollection c) : this() {
    if (c == null)
      throw new ArgumentNullException("c");
    foreach (Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy element in c) {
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

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy this[int index]  {
    get {
      return getitem(index);
    }
    set {
      setitem(index, value);
    }
  }

  public int Capacity {
    get {
      return (int)capacity();
    }
    set {
      // Rejects shrinking below the current element count. For example, with 5 elements, setting
      // Capacity to 3 throws, while setting it to 8 calls reserve(8).
      if (value < size())
        throw new ArgumentOutOfRangeException("Capacity");
      reserve((uint)value);
    }
  }

  public int Count {
    get {
      // The native size is unsigned and is cast to int here. Count also fixes the bounds used by
      // CopyTo and by the enumerator.
      return (int)size();
    }
  }

  public bool IsSynchronized {
    get {
      return false;
    }
  }

  public void CopyTo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy[] array)
  {
    CopyTo(0, array, 0, this.Count);
  }

  public void CopyTo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy[] array, int arrayIndex)
  {
    CopyTo(0, array, arrayIndex, this.Count);
  }

  public void CopyTo(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy[] array, int arrayIndex, int count)
  {
    if (array == null)
      throw new ArgumentNullException("array");
    if (index < 0)
      throw new ArgumentOutOfRangeException("index", "Value is less than zero");
    if (arrayIndex < 0)
      throw new ArgumentOutOfRangeException("arrayIndex", "Value is less than zero");
    if (count < 0)
      throw new ArgumentOutOfRangeException("count", "Value is less than zero");
    if (array.Rank > 1)
      throw new ArgumentException("Multi dimensional array.", "array");
    // Both ranges must fit. For example, with Count 4, index 2 and count 3 give 5 > 4 and throw
    // before anything is copied.
    if (index+count > this.Count || arrayIndex+count > array.Length)
      throw new ArgumentException("Number of elements to copy is too large.");
    for (int i=0; i<count; i++)
      array.SetValue(getitemcopy(index+i), arrayIndex+i);
  }

  System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy> System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy>.GetEnumerator() {
    return new I3DPointVectorTSEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new I3DPointVectorTSEnumerator(this);
  }

  public I3DPointVectorTSEnumerator GetEnumerator() {
    return new I3DPointVectorTSEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class I3DPointVectorTSEnumerator : System.Collections.IEnumerator
    , System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy>
  {
    /// <summary>
    /// The enumerator keeps a reference to the vector, not a snapshot, so every MoveNext reads live
    /// native data.
    /// </summary>
    private I3DPointVectorTS collectionRef;
    private int currentIndex;
    private object currentObject;
    /// <summary>
    /// The count captured at construction. MoveNext and Reset compare the live count against it to
    /// detect insertions or removals.
    /// </summary>
    private int currentSize;

    public I3DPointVectorTSEnumerator(I3DPointVectorTS collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    // Type-safe iterator Current
    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy Current {
      get {
        // Index -1 means MoveNext has not yet succeeded since construction or Reset.
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        // currentObject is cleared whenever MoveNext returns false, so after a failed move Current
        // throws instead of returning a stale element.
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Advancing needs a next index that is in range and an unchanged size. For example, with
      // currentSize 3: after a removal the count is 2, so the move fails even if the index would
      // still fit.
      bool moveOkay = (currentIndex+1 < size) && (size == currentSize);
      if (moveOkay) {
        currentIndex++;
        // Fetches the element through the indexer, meaning getitem, so the returned proxy does not
        // own the native point.
        currentObject = collectionRef[currentIndex];
      } else {
        currentObject = null;
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
      // The position is cleared first, so the enumerator is already rewound when the size-change
      // exception is thrown.
      if (collectionRef.Count != currentSize) {
        throw new InvalidOperationException("Collection modified.");
      }
    }

    /// <summary>
    /// Only rewinds the position. No native resource belongs to the enumerator.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public void Clear() {
    NativeBindings.CSharp_I3DPointVectorTS_Clear(swigCPtr);
    // Native errors are recorded rather than thrown across the boundary; this pending-exception
    // check after each call is what turns them into managed exceptions.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Add(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy x) {
    // Passes the point's native pointer through getCPtr. The wrapper itself does not record any
    // change to the point's ownership.
    NativeBindings.CSharp_I3DPointVectorTS_Add(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private uint size() {
    // Every read of Count, Capacity validation and enumeration goes through this native size
    // query.
    uint ret = NativeBindings.CSharp_I3DPointVectorTS_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private uint capacity() {
    uint ret = NativeBindings.CSharp_I3DPointVectorTS_capacity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void reserve(uint n) {
    NativeBindings.CSharp_I3DPointVectorTS_reserve(swigCPtr, n);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Creates an empty native vector and takes ownership of it. The other constructors reuse this
  /// one or follow the same ownership pattern.
  /// </summary>
  public I3DPointVectorTS() : this(NativeBindings.CSharp_new_I3DPointVectorTS__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// A null argument is passed as a zero handle through GetHandle, and the native side decides how
  /// to treat it.
  /// </summary>
  public I3DPointVectorTS(I3DPointVectorTS other) : this(NativeBindings.CSharp_new_I3DPointVectorTS__SWIG_1(I3DPointVectorTS.GetHandle(other)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public I3DPointVectorTS(int capacity) : this(NativeBindings.CSharp_new_I3DPointVectorTS__SWIG_2(capacity), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy getitemcopy(int index) {
    IntPtr cPtr = NativeBindings.CSharp_I3DPointVectorTS_getitemcopy(swigCPtr, index);
    // A zero pointer becomes null. Otherwise the returned proxy is built as non-owning, so
    // disposing it never deletes the native point.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.CSharp_I3DPointVectorTS_getitem(swigCPtr, index);
    // The proxy is created before the pending-exception check, so if native code reported an
    // error, the exception replaces that proxy and it is never returned.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void setitem(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy val) {
    // Replaces the element at index with the given point's native pointer. Index range errors come
    // back through the pending-exception check.
    NativeBindings.CSharp_I3DPointVectorTS_setitem(swigCPtr, index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(val));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void AddRange(I3DPointVectorTS values) {
    // Passes the whole source vector's handle in a single native call rather than adding its
    // elements one by one.
    NativeBindings.CSharp_I3DPointVectorTS_AddRange(swigCPtr, I3DPointVectorTS.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public I3DPointVectorTS GetRange(int index, int count) {
    IntPtr cPtr = NativeBindings.CSharp_I3DPointVectorTS_GetRange(swigCPtr, index, count);
    // The new native vector is adopted with ownership true, so the caller should dispose the
    // returned wrapper to release it.
    I3DPointVectorTS ret = (cPtr == IntPtr.Zero) ? null : new I3DPointVectorTS(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void Insert(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy x) {
    NativeBindings.CSharp_I3DPointVectorTS_Insert(swigCPtr, index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void InsertRange(int index, I3DPointVectorTS values) {
    // Like Insert, this passes no bounds check on the managed side; index validation happens only
    // on the native side.
    NativeBindings.CSharp_I3DPointVectorTS_InsertRange(swigCPtr, index, I3DPointVectorTS.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveAt(int index) {
    NativeBindings.CSharp_I3DPointVectorTS_RemoveAt(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveRange(int index, int count) {
    NativeBindings.CSharp_I3DPointVectorTS_RemoveRange(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static I3DPointVectorTS Repeat(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy value, int count) {
    IntPtr cPtr = NativeBindings.CSharp_I3DPointVectorTS_Repeat(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(value), count);
    // Static: builds a new owned vector holding count entries made from value's native pointer. A
    // zero pointer yields null.
    I3DPointVectorTS ret = (cPtr == IntPtr.Zero) ? null : new I3DPointVectorTS(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void Reverse() {
    NativeBindings.CSharp_I3DPointVectorTS_Reverse__SWIG_0(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Reverse(int index, int count) {
    NativeBindings.CSharp_I3DPointVectorTS_Reverse__SWIG_1(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void SetRange(int index, I3DPointVectorTS values) {
    NativeBindings.CSharp_I3DPointVectorTS_SetRange(swigCPtr, index, I3DPointVectorTS.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public bool Contains(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy value) {
    // Contains, IndexOf, LastIndexOf and Remove all compare by the native pointer returned by
    // getCPtr, with the matching done in native code.
    bool ret = NativeBindings.CSharp_I3DPointVectorTS_Contains(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int IndexOf(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy value) {
    int ret = NativeBindings.CSharp_I3DPointVectorTS_IndexOf(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int LastIndexOf(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy value) {
    int ret = NativeBindings.CSharp_I3DPointVectorTS_LastIndexOf(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool Remove(Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy value) {
    bool ret = NativeBindings.CSharp_I3DPointVectorTS_Remove(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
#pragma warning restore 1591

#pragma warning disable 1591

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

/// <summary>
///  This class acts as a proxy to <see cref="IAngleAccuracyObservation" /> to allow it to interface
///  with .Net. </summary>
public class IAngleAccuracyObservationProxy : ITSObservationProxy {
	/// <summary>
	/// The derived class keeps its own handle to the native object, separate from the upcast
	/// pointer stored by the base proxy.
	/// </summary>
	private HandleRef swigCPtr;

	/// <summary>
	/// The base receives the pointer converted to the base native type, while this class keeps the
	/// original pointer. Both share the one ownership flag passed as cMemoryOwn.
	/// </summary>
	internal IAngleAccuracyObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IAngleAccuracyObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
		swigCPtr = new HandleRef(this, cPtr);
	}

	internal static HandleRef GetHandle(IAngleAccuracyObservationProxy obj) {
		return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
	}

	~IAngleAccuracyObservationProxy() {
		Dispose();
	}

	/// <summary>
	///  Dispose proxy object and release the native object it owns. </summary>
	public override void Dispose() {
		lock(this) {
			if(swigCPtr.Handle != IntPtr.Zero) {
				// swigCMemOwn is the inherited flag. Clearing it before base.Dispose runs tells
				// the base that this class has already released the object.
				if (swigCMemOwn) {
					swigCMemOwn = false;
					NativeBindings.CSharp_delete_IAngleAccuracyObservationProxy(swigCPtr);
				}
				swigCPtr = new HandleRef(null, IntPtr.Zero);
			}
			GC.SuppressFinalize(this);
			// The base cleanup is called inside the same lock, after this class's handle has been
			// zeroed.
			base.Dispose();
		}
	}

	/// <summary>
	///  Tests for equality between two <see cref="IAngleAccuracyObservationProxy" /> objects by native handle
	/// </summary>
	public override bool Equals(object obj) {
		bool equal = false;
		if (obj is IAngleAccuracyObservationProxy)
			equal = (swigCPtr.Handle.ToInt64() == ((IAngleAccuracyObservationProxy)obj).swigCPtr.Handle.ToInt64());
		return equal;
	}

	/// <summary>
	///  Override GetHashCode to supress Warning 1718
	/// </summary>
	public override int GetHashCode() {
		// Truncates the 64-bit address to int. Equal handles still give equal hashes, which keeps
		// hashing consistent with Equals.
		return (int)swigCPtr.Handle.ToInt64();
	}


/// <summary><para> Provides the Horizontal Angle Accuracy. </para><para> </para></summary>
/// <value>
/// <para> the Horizontal Angle Accuracy </para>
/// </value>
  public virtual double getHorizontalAngleAccuracy() {
    // Reads the value directly from the native observation on each call; nothing is cached on the
    // managed side.
    double ret = NativeBindings.CSharp_IAngleAccuracyObservationProxy_getHorizontalAngleAccuracy(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


/// <summary><para> Provides the Vertical Angle Accuracy. </para><para> </para></summary>
/// <value>
/// <para> the Vertical Angle Accuracy </para>
/// </value>
  public virtual double getVerticalAngleAccuracy() {
    // Same pattern as the horizontal getter: a native read followed by the pending-exception check
    // before the value is returned.
    double ret = NativeBindings.CSharp_IAngleAccuracyObservationProxy_getVerticalAngleAccuracy(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
#pragma warning restore 1591
