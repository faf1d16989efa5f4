/*
 * Wraps a native vector of status-light configuration proxies as a .NET list. The object holds
 * only a handle to native memory, and each read, write, search and range operation forwards that
 * handle to a NativeBindings function. After each native call the code checks
 * NativeBindings.PendingException and rethrows any recorded error, so native failures surface in
 * the calling method. Elements come back as new proxy wrappers built around native pointers, while
 * vectors returned by GetRange or Repeat own their native memory. The nested enumerator walks the
 * vector by index through the indexer and stops once Count differs from the value it saw at
 * creation.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class StatusLightConfigurationVector : global::System.IDisposable, global::System.Collections.IEnumerable, global::System.Collections.Generic.IList<IStatusLightConfigurationProxy>, global::System.Collections.Generic.ICollection<IStatusLightConfigurationProxy>, global::System.Collections.Generic.IEnumerable<IStatusLightConfigurationProxy> {
  /// <summary>
  /// Native handle passed to every NativeBindings call; Dispose replaces it with a zero handle.
  /// </summary>
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// Set from the constructor argument; Dispose clears it before the native delete, so the delete
  /// is requested at most once.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing native pointer without allocating; GetRange and Repeat pass true so the new
  /// wrapper deletes the vector on Dispose.
  /// </summary>
  internal StatusLightConfigurationVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  /// <summary>
  /// Maps a null vector to a zero handle, which is what AddRange, InsertRange, SetRange and the
  /// copy constructor forward when given null.
  /// </summary>
  internal static global::System.Runtime.InteropServices.HandleRef GetNativeHandle(StatusLightConfigurationVector obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Reuses Dispose for owned vectors that were never disposed; because Dispose zeroes the handle,
  /// a later call does nothing native.
  /// </summary>
  ~StatusLightConfigurationVector() {
    Dispose();
  }

  /// <summary>
  /// The lock keeps a finalizer and an explicit call from both reaching the delete. Native memory
  /// is deleted only when the handle is nonzero and this wrapper owns it; a non-owning wrapper just
  /// drops its handle. A second call finds a zero handle and only suppresses finalization.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::TotalStationCalibration.NativeBindings.CSharp_delete_StatusLightConfigurationVector(swigCPtr);
        }
        // From here on, native calls on this wrapper receive a zero handle.
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Chains to the parameterless constructor, so an owned empty native vector exists before the
  /// null check runs. Elements are appended in enumeration order; one that is not an
  /// IStatusLightConfigurationProxy throws InvalidCastException from the foreach cast, and the
  /// elements added before it stay in the vector.
  /// </summary>
  public StatusLightConfigurationVector(global::System.Collections.ICollection c) : this() {
    if (c == null)
      throw new global::System.ArgumentNullException("c");
    foreach (IStatusLightConfigurationProxy element in c) {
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
  /// No index check happens on the managed side; get builds a new wrapper through getitem and set
  /// hands the value's handle to setitem.
  /// </summary>
  public IStatusLightConfigurationProxy this[int index]  {
    get {
      return getitem(index);
    }
    set {
      setitem(index, value);
    }
  }

  /// <summary>
  /// Reads the native capacity; setting refuses values below Count. With Count 5, setting 3 throws,
  /// while setting 10 calls reserve(10).
  /// </summary>
  public int Capacity {
    get {
      return (int)capacity();
    }
    set {
      if (value < size())
        throw new global::System.ArgumentOutOfRangeException("Capacity");
      reserve((uint)value);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  public bool IsSynchronized {
    get {
      return false;
    }
  }

  /// <summary>
  /// Both short overloads copy the whole vector by calling the range overload with index 0 and
  /// count = Count.
  /// </summary>
  public void CopyTo(IStatusLightConfigurationProxy[] array) {
    CopyTo(0, array, 0, this.Count);
  }

  public void CopyTo(IStatusLightConfigurationProxy[] array, int arrayIndex) {
    CopyTo(0, array, arrayIndex, this.Count);
  }

  /// <summary>
  /// All arguments are validated before any element is read, so a failed check leaves the array
  /// untouched.
  /// </summary>
  public void CopyTo(int index, IStatusLightConfigurationProxy[] array, int arrayIndex, int count) {
    if (array == null)
      throw new global::System.ArgumentNullException("array");
    if (index < 0)
      throw new global::System.ArgumentOutOfRangeException("index", "Value is less than zero");
    if (arrayIndex < 0)
      throw new global::System.ArgumentOutOfRangeException("arrayIndex", "Value is less than zero");
    if (count < 0)
      throw new global::System.ArgumentOutOfRangeException("count", "Value is less than zero");
    if (array.Rank > 1)
      throw new global::System.ArgumentException("Multi dimensional array.", "array");
    // Both ranges must fit. With Count 4, index 2 and count 3 gives 5 > 4 and throws; copying 4
    // items to arrayIndex 1 of a length-4 array also gives 5 > 4.
    if (index+count > this.Count || arrayIndex+count > array.Length)
      throw new global::System.ArgumentException("Number of elements to copy is too large.");
    // Uses getitemcopy rather than the indexer's getitem; a zero native pointer is stored as null.
    for (int i=0; i<count; i++)
      array.SetValue(getitemcopy(index+i), arrayIndex+i);
  }

  global::System.Collections.Generic.IEnumerator<IStatusLightConfigurationProxy> global::System.Collections.Generic.IEnumerable<IStatusLightConfigurationProxy>.GetEnumerator() {
    return new StatusLightConfigurationVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new StatusLightConfigurationVectorEnumerator(this);
  }

  /// <summary>
  /// The typed public GetEnumerator lets foreach bind to the concrete enumerator; both interface
  /// versions return the same type.
  /// </summary>
  public StatusLightConfigurationVectorEnumerator GetEnumerator() {
    return new StatusLightConfigurationVectorEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class StatusLightConfigurationVectorEnumerator : global::System.Collections.IEnumerator
      , global::System.Collections.Generic.IEnumerator<IStatusLightConfigurationProxy>
  {
    /// <summary>
    /// currentIndex starts at -1 before the first MoveNext; currentObject holds the last fetched
    /// proxy, or null after a MoveNext that returned false.
    /// </summary>
    private StatusLightConfigurationVector collectionRef;
    private int currentIndex;
    private object currentObject;
    /// <summary>
    /// Count captured at construction; MoveNext and Reset compare the live Count against it to
    /// detect elements being added or removed.
    /// </summary>
    private int currentSize;

    public StatusLightConfigurationVectorEnumerator(StatusLightConfigurationVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    // Type-safe iterator Current
    public IStatusLightConfigurationProxy Current {
      get {
        if (currentIndex == -1)
          throw new global::System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new global::System.InvalidOperationException("Enumeration finished.");
        // currentObject is null after a MoveNext that returned false, and also when the indexer
        // returned null for a zero pointer; both throw this message. With 2 items, a third
        // MoveNext returns false, so Current then throws here.
        if (currentObject == null)
          throw new global::System.InvalidOperationException("Collection modified.");
        return (IStatusLightConfigurationProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Advances only while another element exists and the size still matches the snapshot. For
      // example, with a snapshot of 3, an Add makes Count 4 and the next MoveNext returns false.
      bool moveOkay = (currentIndex+1 < size) && (size == currentSize);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      } else {
        currentObject = null;
      }
      return moveOkay;
    }

    public void Reset() {

      currentIndex = -1;

      currentObject = null;

      // currentSize is never refreshed, so after a size change every Reset throws and MoveNext
      // keeps returning false.
      if (collectionRef.Count != currentSize) {

        throw new global::System.InvalidOperationException("Collection modified.");

      }

    }


    /// <summary>
    /// Clears only the position; the vector being walked is not disposed.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public void Clear() {
    // When PendingException reports an error after a native call, TakePendingException returns it
    // and it is thrown from this method; every native call below follows this pattern.
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Clear(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void Add(IStatusLightConfigurationProxy x) {
    // Only the element's native handle is passed, so reading that index back yields a new wrapper
    // object, not x itself.
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Add(swigCPtr, IStatusLightConfigurationProxy.GetNativeHandle(x));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// size, capacity and reserve are private helpers behind Count and Capacity, which cast the uint
  /// results to int.
  /// </summary>
  private uint size() {
    uint ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_size(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private uint capacity() {
    uint ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_capacity(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void reserve(uint n) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_reserve(swigCPtr, n);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The pending check runs only after the chained constructor has stored the new owned handle.
  /// </summary>
  public StatusLightConfigurationVector() : this(global::TotalStationCalibration.NativeBindings.CSharp_new_StatusLightConfigurationVector__SWIG_0(), true) {
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Builds a separate owned native vector from other's handle; a null other is passed as a zero
  /// handle.
  /// </summary>
  public StatusLightConfigurationVector(StatusLightConfigurationVector other) : this(global::TotalStationCalibration.NativeBindings.CSharp_new_StatusLightConfigurationVector__SWIG_1(StatusLightConfigurationVector.GetNativeHandle(other)), true) {
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public StatusLightConfigurationVector(int capacity) : this(global::TotalStationCalibration.NativeBindings.CSharp_new_StatusLightConfigurationVector__SWIG_2(capacity), true) {
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  private IStatusLightConfigurationProxy getitemcopy(int index) {
    global::System.IntPtr cPtr = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_getitemcopy(swigCPtr, index);
    // A zero pointer becomes null; otherwise a new proxy is built around the pointer, so each call
    // returns a distinct wrapper object.
    IStatusLightConfigurationProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IStatusLightConfigurationProxy(cPtr, false);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private IStatusLightConfigurationProxy getitem(int index) {
    global::System.IntPtr cPtr = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_getitem(swigCPtr, index);
    // Same wrapping as getitemcopy, but through the native getitem; this is the path used by the
    // indexer and therefore by the enumerator.
    IStatusLightConfigurationProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IStatusLightConfigurationProxy(cPtr, false);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void setitem(int index, IStatusLightConfigurationProxy val) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_setitem(swigCPtr, index, IStatusLightConfigurationProxy.GetNativeHandle(val));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void AddRange(StatusLightConfigurationVector values) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_AddRange(swigCPtr, StatusLightConfigurationVector.GetNativeHandle(values));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public StatusLightConfigurationVector GetRange(int index, int count) {
    global::System.IntPtr cPtr = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_GetRange(swigCPtr, index, count);
    // The returned vector owns its native memory, so the caller must dispose it; index and count
    // are not checked on the managed side.
    StatusLightConfigurationVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new StatusLightConfigurationVector(cPtr, true);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void Insert(int index, IStatusLightConfigurationProxy x) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Insert(swigCPtr, index, IStatusLightConfigurationProxy.GetNativeHandle(x));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void InsertRange(int index, StatusLightConfigurationVector values) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_InsertRange(swigCPtr, index, StatusLightConfigurationVector.GetNativeHandle(values));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveAt(int index) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_RemoveAt(swigCPtr, index);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Removing elements changes Count, which makes a live enumerator stop at its next MoveNext.
  /// </summary>
  public void RemoveRange(int index, int count) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_RemoveRange(swigCPtr, index, count);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public static StatusLightConfigurationVector Repeat(IStatusLightConfigurationProxy value, int count) {
    global::System.IntPtr cPtr = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Repeat(IStatusLightConfigurationProxy.GetNativeHandle(value), count);
    // As with GetRange, the result owns its native memory and must be disposed by the caller.
    StatusLightConfigurationVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new StatusLightConfigurationVector(cPtr, true);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Reversing, like SetRange or the indexer's setter, leaves Count unchanged, so an enumerator
  /// already running keeps going and reads elements in their new order.
  /// </summary>
  public void Reverse() {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Reverse__SWIG_0(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void Reverse(int index, int count) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Reverse__SWIG_1(swigCPtr, index, count);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public void SetRange(int index, StatusLightConfigurationVector values) {
    global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_SetRange(swigCPtr, index, StatusLightConfigurationVector.GetNativeHandle(values));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Contains, IndexOf, LastIndexOf and Remove pass only the element's native handle, so matching
  /// is decided in native code rather than by .NET reference equality of wrapper objects.
  /// </summary>
  public bool Contains(IStatusLightConfigurationProxy value) {
    bool ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Contains(swigCPtr, IStatusLightConfigurationProxy.GetNativeHandle(value));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int IndexOf(IStatusLightConfigurationProxy value) {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_IndexOf(swigCPtr, IStatusLightConfigurationProxy.GetNativeHandle(value));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int LastIndexOf(IStatusLightConfigurationProxy value) {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_LastIndexOf(swigCPtr, IStatusLightConfigurationProxy.GetNativeHandle(value));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool Remove(IStatusLightConfigurationProxy value) {
    bool ret = global::TotalStationCalibration.NativeBindings.CSharp_StatusLightConfigurationVector_Remove(swigCPtr, IStatusLightConfigurationProxy.GetNativeHandle(value));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException)
      throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
