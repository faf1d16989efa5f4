/*
 * Presents a native list of ITurnToFeatureProxy objects as a mutable managed IList, forwarding
 * reads, writes and range operations to NativeBindings calls on the held pointer. After each of
 * those calls, except the delete in Dispose, the code checks NativeBindings.PendingException and
 * rethrows what it finds, so native failures surface as managed exceptions. Item proxies returned
 * by the indexer or CopyTo are constructed with a false ownership argument. Vectors returned by
 * GetRange and Repeat are wrapped as owners, so their own Dispose deletes the native vector. The
 * nested enumerator records the count at creation and stops as soon as the live count differs.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;


public class TurnToFeatureVector : IDisposable, IEnumerable, IList<ITurnToFeatureProxy> {
  /// <summary>
  /// Pointer to the native vector, wrapped with this so the wrapper stays reachable while a native
  /// call uses it; Dispose replaces it with a zero handle.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Whether Dispose must delete the native vector; it is true for vectors built by the public
  /// constructors, GetRange and Repeat.
  /// </summary>
  protected bool swigCMemOwn;

  internal TurnToFeatureVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(TurnToFeatureVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TurnToFeatureVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The ownership flag is cleared before the delete call and the handle zeroed afterwards, so a
    // repeated Dispose, or the finalizer after an explicit Dispose, never deletes twice.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TurnToFeatureVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Builds an empty native vector through this() first, then appends each element with Add in
  /// enumeration order. An element that is not an ITurnToFeatureProxy fails the foreach cast with
  /// InvalidCastException. A null argument is rejected only after the empty native vector already
  /// exists.
  /// </summary>
  public TurnToFeatureVector(ICollection c) : this() {
    if (c == null)
      throw new ArgumentNullException("c");
    foreach (ITurnToFeatureProxy element in c) {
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
  /// Setting goes through setitem, which passes only the value's handle to the native side.
  /// </summary>
  public ITurnToFeatureProxy this[int index]  {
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
    // Rejects a capacity below the current element count. With 5 items, Capacity = 3 throws, while
    // Capacity = 8 passes 8 to reserve.
    set {
      if (value < size())
        throw new ArgumentOutOfRangeException("Capacity");
      reserve((uint)value);
    }
  }

  public int Count {
    get {
      // The native size is unsigned and is cast to int for the managed count.
      return (int)size();
    }
  }

  public bool IsSynchronized {
    get {
      return false;
    }
  }

  public void CopyTo(ITurnToFeatureProxy[] array) {
    CopyTo(0, array, 0, this.Count);
  }

  public void CopyTo(ITurnToFeatureProxy[] array, int arrayIndex) {
    CopyTo(0, array, arrayIndex, this.Count);
  }

  /// <summary>
  /// Every argument is checked before any element is read, so a rejected call copies nothing. Each
  /// element is fetched with getitemcopy and stored with SetValue. Example: index 2, arrayIndex 0
  /// and count 3 on a 6-item vector copy items 2, 3 and 4 into array[0..2], while count 5 throws
  /// because 2+5 &gt; 6.
  /// </summary>
  public void CopyTo(int index, ITurnToFeatureProxy[] array, int arrayIndex, int count) {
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
    if (index+count > this.Count || arrayIndex+count > array.Length)
      throw new ArgumentException("Number of elements to copy is too large.");
    for (int i=0; i<count; i++)
      array.SetValue(getitemcopy(index+i), arrayIndex+i);
  }

  #region IEnumerable<ITurnToFeatureProxy> Members

  IEnumerator<ITurnToFeatureProxy> IEnumerable<ITurnToFeatureProxy>.GetEnumerator() {
    return new TurnToFeatureVectorEnumerator(this);
  }

  #endregion

  #region IEnumerable Members

  IEnumerator IEnumerable.GetEnumerator() {
    return new TurnToFeatureVectorEnumerator(this);
  }

  #endregion

  public TurnToFeatureVectorEnumerator GetEnumerator() {
    return new TurnToFeatureVectorEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class TurnToFeatureVectorEnumerator : IEnumerator, IEnumerator<ITurnToFeatureProxy>
  {
    private int position;
    private object currentObject;
    private TurnToFeatureVector collectionRef;
    /// <summary>
    /// Count taken when the enumerator is created; MoveNext compares the live count against it to
    /// detect a size change.
    /// </summary>
    private int currentSize;

    public TurnToFeatureVectorEnumerator(TurnToFeatureVector collection) {
      collectionRef = collection;
      position = -1;
      currentSize = collectionRef.Count;
    }

    public ITurnToFeatureProxy Current {
      get {
        if (position == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (position > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        // currentObject is null after any MoveNext that returned false, including the call that
        // detected a size change.
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (ITurnToFeatureProxy)currentObject;
      }
    }

   object IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Both conditions must hold: more items remain and the live count still equals the snapshot.
      // For a 3-item vector the calls reach positions 0, 1 and 2, and the fourth call returns
      // false. If an item is added after the first call, the second call returns false.
      bool moveOkay = (position+1 < size) && (size == currentSize);
      if (moveOkay) {
        position++;
        currentObject = collectionRef[position];
      } else {
        currentObject = null;
      }
      return moveOkay;
    }

    /// <summary>
    /// The position is rewound even when the method then throws because the count differs from the
    /// snapshot; currentObject is left as it was.
    /// </summary>
    public void Reset() {
      position = -1;
      if (collectionRef.Count != currentSize) {
        throw new InvalidOperationException("Collection modified.");
      }
    }

    public void Dispose() {
      position = -1;
      currentObject = null;
    }
  }

  public void Clear() {
    NativeBindings.CSharp_TurnToFeatureVector_Clear(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Add(ITurnToFeatureProxy x) {
    // Only the element's handle is passed to the native side.
    NativeBindings.CSharp_TurnToFeatureVector_Add(swigCPtr, ITurnToFeatureProxy.GetHandleRef(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private uint size() {
    uint ret = NativeBindings.CSharp_TurnToFeatureVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private uint capacity() {
    uint ret = NativeBindings.CSharp_TurnToFeatureVector_capacity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void reserve(uint n) {
    NativeBindings.CSharp_TurnToFeatureVector_reserve(swigCPtr, n);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public TurnToFeatureVector() : this(NativeBindings.CSharp_new_TurnToFeatureVector__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// A null other reaches the native copy call as a zero handle through GetHandleRef.
  /// </summary>
  public TurnToFeatureVector(TurnToFeatureVector other) : this(NativeBindings.CSharp_new_TurnToFeatureVector__SWIG_1(TurnToFeatureVector.GetHandleRef(other)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passes capacity to the native constructor as is; unlike the Capacity setter, no managed range
  /// check applies here.
  /// </summary>
  public TurnToFeatureVector(int capacity) : this(NativeBindings.CSharp_new_TurnToFeatureVector__SWIG_2(capacity), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The proxy is constructed with false for its ownership argument, and a zero pointer becomes
  /// null. The pending-exception check runs only after the proxy has been built.
  /// </summary>
  private ITurnToFeatureProxy getitemcopy(int index) {
    IntPtr cPtr = NativeBindings.CSharp_TurnToFeatureVector_getitemcopy(swigCPtr, index);
    ITurnToFeatureProxy ret = (cPtr == IntPtr.Zero) ? null : new ITurnToFeatureProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Wraps its result the same way as getitemcopy but calls the native getitem; the indexer, and
  /// therefore the enumerator, read through this method.
  /// </summary>
  private ITurnToFeatureProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.CSharp_TurnToFeatureVector_getitem(swigCPtr, index);
    ITurnToFeatureProxy ret = (cPtr == IntPtr.Zero) ? null : new ITurnToFeatureProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void setitem(int index, ITurnToFeatureProxy val) {
    NativeBindings.CSharp_TurnToFeatureVector_setitem(swigCPtr, index, ITurnToFeatureProxy.GetHandleRef(val));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void AddRange(TurnToFeatureVector values) {
    NativeBindings.CSharp_TurnToFeatureVector_AddRange(swigCPtr, TurnToFeatureVector.GetHandleRef(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public TurnToFeatureVector GetRange(int index, int count) {
    IntPtr cPtr = NativeBindings.CSharp_TurnToFeatureVector_GetRange(swigCPtr, index, count);
    // The result is wrapped with ownership true, so its own Dispose or finalizer deletes that
    // native vector.
    TurnToFeatureVector ret = (cPtr == IntPtr.Zero) ? null : new TurnToFeatureVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The index is not checked on this side; any range error the native side reports is rethrown by
  /// the pending-exception check below.
  /// </summary>
  public void Insert(int index, ITurnToFeatureProxy x) {
    NativeBindings.CSharp_TurnToFeatureVector_Insert(swigCPtr, index, ITurnToFeatureProxy.GetHandleRef(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void InsertRange(int index, TurnToFeatureVector values) {
    NativeBindings.CSharp_TurnToFeatureVector_InsertRange(swigCPtr, index, TurnToFeatureVector.GetHandleRef(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveAt(int index) {
    NativeBindings.CSharp_TurnToFeatureVector_RemoveAt(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveRange(int index, int count) {
    NativeBindings.CSharp_TurnToFeatureVector_RemoveRange(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static TurnToFeatureVector Repeat(ITurnToFeatureProxy value, int count) {
    IntPtr cPtr = NativeBindings.CSharp_TurnToFeatureVector_Repeat(ITurnToFeatureProxy.GetHandleRef(value), count);
    // Builds a new vector through a native call from the value's handle and count, and wraps it
    // with ownership true.
    TurnToFeatureVector ret = (cPtr == IntPtr.Zero) ? null : new TurnToFeatureVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void Reverse() {
    NativeBindings.CSharp_TurnToFeatureVector_Reverse__SWIG_0(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Reverse(int index, int count) {
    NativeBindings.CSharp_TurnToFeatureVector_Reverse__SWIG_1(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void SetRange(int index, TurnToFeatureVector values) {
    NativeBindings.CSharp_TurnToFeatureVector_SetRange(swigCPtr, index, TurnToFeatureVector.GetHandleRef(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public bool Contains(ITurnToFeatureProxy value) {
    bool ret = NativeBindings.CSharp_TurnToFeatureVector_Contains(swigCPtr, ITurnToFeatureProxy.GetHandleRef(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int IndexOf(ITurnToFeatureProxy value) {
    int ret = NativeBindings.CSharp_TurnToFeatureVector_IndexOf(swigCPtr, ITurnToFeatureProxy.GetHandleRef(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int LastIndexOf(ITurnToFeatureProxy value) {
    int ret = NativeBindings.CSharp_TurnToFeatureVector_LastIndexOf(swigCPtr, ITurnToFeatureProxy.GetHandleRef(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool Remove(ITurnToFeatureProxy value) {
    // The result comes straight from the native call, which decides whether value matches an
    // element.
    bool ret = NativeBindings.CSharp_TurnToFeatureVector_Remove(swigCPtr, ITurnToFeatureProxy.GetHandleRef(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
