/*
 * Exposes a native list of instrument-error proxies as a managed IList, forwarding every operation
 * through NativeBindings to the native vector addressed by swigCPtr. After each native call the
 * code checks NativeBindings.PendingException and rethrows whatever exception the native side
 * recorded, so native failures surface as managed exceptions at that call. Element proxies read
 * from the vector are wrapped without ownership, while vectors returned by GetRange or Repeat own
 * their native memory and free it in Dispose. Enumeration uses a nested enumerator that snapshots
 * Count and stops once the size changes.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;
using System.Runtime.InteropServices;
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class InstrumentErrorVector : IDisposable, System.Collections.IEnumerable, System.Collections.Generic.IList<Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy>
    {
  /// <summary>
  /// Native address of the vector, held in a HandleRef that keeps this wrapper reachable while a
  /// native call runs; it is passed as the first argument of every instance call and is zeroed by
  /// Dispose.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native vector; Dispose clears it before deleting, so
  /// the delete runs at most once.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing native vector, and cMemoryOwn decides whether Dispose deletes it; GetRange
  /// and Repeat pass true for the vectors they receive.
  /// </summary>
  internal InstrumentErrorVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Gives the handle used to pass another vector to native code; a null vector yields a zero
  /// handle instead of a NullReferenceException, so AddRange, InsertRange, SetRange and the copy
  /// constructor pass a zero handle on when given null.
  /// </summary>
  internal static HandleRef GetHandle(InstrumentErrorVector obj) {
    if (obj != null) return obj.swigCPtr; return new HandleRef(null, IntPtr.Zero);
  }

  /// <summary>
  /// Runs Dispose when the wrapper is collected without having been disposed.
  /// </summary>
  ~InstrumentErrorVector() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native vector only when the handle is non-zero and owned, then zeroes the handle,
  /// so a second call does nothing more. The lock serializes concurrent calls, and SuppressFinalize
  /// keeps the finalizer from repeating the work.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_InstrumentErrorVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Chains to the parameterless constructor for an owned native vector, then adds items in
  /// enumeration order; the foreach casts each item to IInstrumentErrorProxy, so an item of another
  /// type throws InvalidCastException inside the loop.
  /// </summary>
  public InstrumentErrorVector(System.Collections.ICollection c) : this() {
    if (c == null)
      throw new ArgumentNullException("c");
    foreach (Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy element in c) {
      Add(element);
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
  /// Reads go through getitem and writes through setitem; no index check is made here, so an
  /// out-of-range index can only fail through the pending-exception check.
  /// </summary>
  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy this[int index]  {
    get {
      return getitem(index);
    }
    set {
      setitem(index, value);
    }
  }

  /// <summary>
  /// Setting a value below Count throws; otherwise reserve is called with it. Example: with Count
  /// 5, Capacity = 3 throws and Capacity = 10 calls reserve(10).
  /// </summary>
  public int Capacity {
    get {
      return (int)capacity();
    }
    set {
      if (value < size())
        throw new ArgumentOutOfRangeException("Capacity");
      reserve((uint)value);
    }
  }

  /// <summary>
  /// The native size is unsigned and is cast to int here.
  /// </summary>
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
  /// Copies the whole vector into array, starting at array slot 0.
  /// </summary>
  public void CopyTo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy[] array)
  {
    CopyTo(0, array, 0, this.Count);
  }

  /// <summary>
  /// Copies the whole vector into array, starting at arrayIndex.
  /// </summary>
  public void CopyTo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy[] array, int arrayIndex)
  {
    CopyTo(0, array, arrayIndex, this.Count);
  }

  /// <summary>
  /// Validates every argument before any element is read, then copies count elements one at a time
  /// through getitemcopy rather than the getitem used by the indexer. Example: with Count 4, index
  /// 1 and count 3 pass because 1+3 is at most 4, while count 4 throws.
  /// </summary>
  public void CopyTo(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy[] array, int arrayIndex, int count)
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
    // Both bounds are checked before the loop, so no element is written when either range is too
    // short.
    if (index+count > this.Count || arrayIndex+count > array.Length)
      throw new ArgumentException("Number of elements to copy is too large.");
    for (int i=0; i<count; i++)
      array.SetValue(getitemcopy(index+i), arrayIndex+i);
  }

  /// <summary>
  /// Both interface forms return the same nested enumerator as the public GetEnumerator.
  /// </summary>
  System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy> System.Collections.Generic.IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy>.GetEnumerator() {
    return new InstrumentErrorVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new InstrumentErrorVectorEnumerator(this);
  }

  /// <summary>
  /// The public form lets foreach bind to the concrete enumerator type instead of the interface.
  /// </summary>
  public InstrumentErrorVectorEnumerator GetEnumerator() {
    return new InstrumentErrorVectorEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class InstrumentErrorVectorEnumerator : System.Collections.IEnumerator
    , System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy>
    , System.IDisposable
  {
    /// <summary>
    /// The vector being walked; each step reads from it through the indexer.
    /// </summary>
    private InstrumentErrorVector collectionRef;
    private int currentIndex;
    /// <summary>
    /// Element fetched by the last successful MoveNext; it is null after a failed move, a Reset or
    /// a Dispose.
    /// </summary>
    private object currentObject;
    /// <summary>
    /// Count captured when the enumerator is created; MoveNext and Reset compare against it to
    /// detect size changes.
    /// </summary>
    private int currentSize;

    /// <summary>
    /// Starts before the first element, at index -1.
    /// </summary>
    public InstrumentErrorVectorEnumerator(InstrumentErrorVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    // Type-safe iterator Current
    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy Current {
      get {
        // Checks run in this order: not yet started, past the snapshot end, then no current
        // element. After MoveNext returns false, currentObject is null, so Current throws from the
        // last check.
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new System.InvalidOperationException("Collection modified.");
        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// Advances only while the next index is below the live Count and that Count still equals the
    /// snapshot. Example: with a snapshot of 3, an Add during iteration makes the size 4, so this
    /// and every later call return false.
    /// </summary>
    public bool MoveNext() { 
      int size = collectionRef.Count;
      bool moveOkay = (currentIndex+1 < size) && (size == currentSize);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      } else {
        currentObject = null;
      }
      return moveOkay;
    }

    /// <summary>
    /// Rewinds to before the first element, then throws if the size differs from the snapshot; the
    /// snapshot is not refreshed, so later MoveNext calls keep returning false.
    /// </summary>
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
      if (collectionRef.Count != currentSize) {
        throw new System.InvalidOperationException("Collection modified.");
      }
    }

    /// <summary>
    /// Only clears the position; the enumerator holds no native resource of its own.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  /// <summary>
  /// As with every native call below, the pending-exception check afterwards rethrows any exception
  /// the native side recorded, so the failure surfaces at this call.
  /// </summary>
  public void Clear() {
    NativeBindings.InstrumentErrorVector_Clear(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passes the native pointer of x obtained through IInstrumentErrorProxy.getCPtr.
  /// </summary>
  public void Add(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy x) {
    NativeBindings.InstrumentErrorVector_Add(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Private helpers behind Count and Capacity; their unsigned results are cast to int by those
  /// callers.
  /// </summary>
  private uint size() {
    uint ret = NativeBindings.InstrumentErrorVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private uint capacity() {
    uint ret = NativeBindings.InstrumentErrorVector_capacity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void reserve(uint n) {
    NativeBindings.InstrumentErrorVector_reserve(swigCPtr, n);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Creates a native vector that this wrapper owns and deletes in Dispose.
  /// </summary>
  public InstrumentErrorVector() : this(NativeBindings.new_InstrumentErrorVector__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Builds an owned native vector from other's handle; a null other passes a zero handle.
  /// </summary>
  public InstrumentErrorVector(InstrumentErrorVector other) : this(NativeBindings.new_InstrumentErrorVector__SWIG_1(InstrumentErrorVector.GetHandle(other)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Hands capacity to native creation as a signed int, whereas the Capacity setter goes through
  /// reserve with a uint.
  /// </summary>
  public InstrumentErrorVector(int capacity) : this(NativeBindings.new_InstrumentErrorVector__SWIG_2(capacity), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Wraps the returned pointer with ownership false, so the proxy never frees the native element;
  /// a zero pointer becomes null. The pending-exception check runs after wrapping, so a failed call
  /// throws instead of returning the wrapper. Only CopyTo uses this entry.
  /// </summary>
  private Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy getitemcopy(int index) {
    IntPtr cPtr = NativeBindings.InstrumentErrorVector_getitemcopy(swigCPtr, index);
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same wrapping as getitemcopy, but through the native getitem entry; the indexer, and so
  /// MoveNext, use it.
  /// </summary>
  private Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.InstrumentErrorVector_getitem(swigCPtr, index);
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Backs the indexer setter, passing val's native pointer from getCPtr.
  /// </summary>
  private void setitem(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy val) {
    NativeBindings.InstrumentErrorVector_setitem(swigCPtr, index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(val));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Appends the elements of values through its handle; null passes a zero handle.
  /// </summary>
  public void AddRange(InstrumentErrorVector values) {
    NativeBindings.InstrumentErrorVector_AddRange(swigCPtr, InstrumentErrorVector.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The returned vector owns its native memory and is freed by Dispose or the finalizer; a zero
  /// pointer returns null.
  /// </summary>
  public InstrumentErrorVector GetRange(int index, int count) {
    IntPtr cPtr = NativeBindings.InstrumentErrorVector_GetRange(swigCPtr, index, count);
    InstrumentErrorVector ret = (cPtr == IntPtr.Zero) ? null : new InstrumentErrorVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Inserts x's native pointer at index; no managed bounds check is made.
  /// </summary>
  public void Insert(int index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy x) {
    NativeBindings.InstrumentErrorVector_Insert(swigCPtr, index, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void InsertRange(int index, InstrumentErrorVector values) {
    NativeBindings.InstrumentErrorVector_InsertRange(swigCPtr, index, InstrumentErrorVector.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Index validation happens only on the native side and reaches callers through the
  /// pending-exception check.
  /// </summary>
  public void RemoveAt(int index) {
    NativeBindings.InstrumentErrorVector_RemoveAt(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveRange(int index, int count) {
    NativeBindings.InstrumentErrorVector_RemoveRange(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Static, so no instance handle is involved; the result owns its native memory, like a GetRange
  /// result.
  /// </summary>
  public static InstrumentErrorVector Repeat(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy value, int count) {
    IntPtr cPtr = NativeBindings.InstrumentErrorVector_Repeat(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(value), count);
    InstrumentErrorVector ret = (cPtr == IntPtr.Zero) ? null : new InstrumentErrorVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Reverses all elements in place on the native side.
  /// </summary>
  public void Reverse() {
    NativeBindings.InstrumentErrorVector_Reverse__SWIG_0(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Reverses count elements starting at index; no managed bounds check is made.
  /// </summary>
  public void Reverse(int index, int count) {
    NativeBindings.InstrumentErrorVector_Reverse__SWIG_1(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Overwrites elements starting at index with those of values; null passes a zero handle.
  /// </summary>
  public void SetRange(int index, InstrumentErrorVector values) {
    NativeBindings.InstrumentErrorVector_SetRange(swigCPtr, index, InstrumentErrorVector.GetHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The search runs natively on the pointer from getCPtr, so what counts as a match is decided
  /// there.
  /// </summary>
  public bool Contains(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy value) {
    bool ret = NativeBindings.InstrumentErrorVector_Contains(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The native result is returned unchanged.
  /// </summary>
  public int IndexOf(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy value) {
    int ret = NativeBindings.InstrumentErrorVector_IndexOf(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same search as IndexOf, returning the native result unchanged.
  /// </summary>
  public int LastIndexOf(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy value) {
    int ret = NativeBindings.InstrumentErrorVector_LastIndexOf(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The bool result comes straight from the native remove.
  /// </summary>
  public bool Remove(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy value) {
    bool ret = NativeBindings.InstrumentErrorVector_Remove(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
