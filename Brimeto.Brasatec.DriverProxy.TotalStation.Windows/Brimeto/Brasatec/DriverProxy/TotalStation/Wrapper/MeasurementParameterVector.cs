/*
 * Presents a native vector of measurement parameter proxies as a .NET list: it holds only a handle
 * to the native vector and forwards every read and write through NativeBindings. After each native
 * call it checks NativeBindings.PendingException and rethrows what it finds, so a native failure
 * is raised at the call that caused it. The nested enumerator reads elements through the indexer
 * and stops once the count it saw at the start changes. The handle and its ownership flag are the
 * only state; after Dispose the handle is zero.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;

public class MeasurementParameterVector : IDisposable, IEnumerable, IEnumerable<IMeasurementParameterProxy>, IList<IMeasurementParameterProxy>, ICollection<IMeasurementParameterProxy>
{
    /// <summary>
    /// HandleRef keeps this wrapper reachable while a native call is using the pointer; Dispose
    /// replaces it with a zero handle.
    /// </summary>
    private HandleRef swigCPtr;
    /// <summary>
    /// True when this wrapper must delete the native vector itself; the public constructors,
    /// GetRange and Repeat set it, and Dispose clears it before deleting so the delete runs at most
    /// once.
    /// </summary>
    protected bool swigCMemOwn;

    /// <summary>
    /// Wraps an existing native pointer, and cMemoryOwn tells whether this wrapper will free it.
    /// </summary>
    internal MeasurementParameterVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
        swigCMemOwn = cMemoryOwn;
        swigCPtr = new HandleRef(this, cPtr);
    }

    /// <summary>
    /// A null vector maps to a zero handle, so the copy constructor, AddRange, InsertRange and
    /// SetRange can pass null straight to native code.
    /// </summary>
    internal static HandleRef GetVectorHandle(MeasurementParameterVector obj) {
        return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Covers wrappers that were never disposed; Dispose then suppresses any further finalization.
    /// </summary>
    ~MeasurementParameterVector() {
      Dispose();
    }

    /// <summary>
    /// The lock serializes Dispose with the finalizer or another thread, and because the handle is
    /// zeroed, a second call finds it zero and skips the delete.
    /// </summary>
    public virtual void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != global::System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.CSharp_delete_MeasurementParameterVector(swigCPtr);
          }
          swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
        }
        global::System.GC.SuppressFinalize(this);
      }
    }

    /// <summary>
    /// this() creates the empty native vector before the null check runs, then Add appends each
    /// element in the collection's order; an element that is not an IMeasurementParameterProxy
    /// makes the foreach cast throw InvalidCastException.
    /// </summary>
    public MeasurementParameterVector(global::System.Collections.ICollection c) : this() {
      if (c == null)
        throw new global::System.ArgumentNullException("c");
      foreach (IMeasurementParameterProxy element in c) {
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
    /// No managed range check: an out-of-range index is left to native code and surfaces through
    /// the pending-exception check in getitem or setitem.
    /// </summary>
    public IMeasurementParameterProxy this[int index]  {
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
      // Shrinking below the element count is rejected: with Count 5, setting 3 throws, while
      // setting 10 calls reserve(10); because value is then at least size(), the uint cast never
      // sees a negative number.
      set {
    if (value < size())
      throw new global::System.ArgumentOutOfRangeException("Capacity");
    reserve((uint)value);
      }
    }

    /// <summary>
    /// The native size is unsigned, so it is cast to int for the list interfaces.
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

    public void CopyTo(IMeasurementParameterProxy[] array)
    {
      CopyTo(0, array, 0, this.Count);
    }

    public void CopyTo(IMeasurementParameterProxy[] array, int arrayIndex)
    {
      CopyTo(0, array, arrayIndex, this.Count);
    }

    /// <summary>
    /// Every argument is checked before anything is copied, so a failed check leaves the array
    /// untouched; for example index 2 and count 3 on a vector of 4 gives 2+3=5 &gt; 4 and throws.
    /// Elements are then fetched one at a time through getitemcopy and stored with Array.SetValue.
    /// </summary>
    public void CopyTo(int index, IMeasurementParameterProxy[] array, int arrayIndex, int count)
    {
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
      if (index+count > this.Count || arrayIndex+count > array.Length)
    throw new global::System.ArgumentException("Number of elements to copy is too large.");
      for (int i=0; i<count; i++)
    array.SetValue(getitemcopy(index+i), arrayIndex+i);
    }

    IEnumerator<IMeasurementParameterProxy> IEnumerable<IMeasurementParameterProxy>.GetEnumerator() {
      return new MeasurementParameterVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
      return new MeasurementParameterVectorEnumerator(this);
    }

    /// <summary>
    /// The public overload lets foreach bind to the concrete enumerator instead of going through
    /// the interfaces.
    /// </summary>
    public MeasurementParameterVectorEnumerator GetEnumerator() {
      return new MeasurementParameterVectorEnumerator(this);
    }

    // Type-safe enumerator
    /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
    /// whenever the collection is modified. This has been done for changes in the size of the
    /// collection but not when one of the elements of the collection is modified as it is a bit
    /// tricky to detect unmanaged code that modifies the collection under our feet.
    public sealed class MeasurementParameterVectorEnumerator : IEnumerator
    , IEnumerator<IMeasurementParameterProxy>
    {
      private MeasurementParameterVector collectionRef;
      private int currentIndex;
      /// <summary>
      /// Holds the element read by the last successful MoveNext; it is null before the first move,
      /// after a failed move and after Reset or Dispose, and Current rejects each of these.
      /// </summary>
      private object currentObject;
      /// <summary>
      /// Count captured at construction; MoveNext and Reset compare the live Count with it to
      /// detect elements being added or removed.
      /// </summary>
      private int currentSize;

      /// <summary>
      /// Starts before the first element at index -1; reading Count here costs one native size
      /// call.
      /// </summary>
      public MeasurementParameterVectorEnumerator(MeasurementParameterVector collection) {
        collectionRef = collection;
        currentIndex = -1;
        currentObject = null;
        currentSize = collectionRef.Count;
      }

      // Type-safe iterator Current
      public IMeasurementParameterProxy Current {
        get {
          // The checks run in this order, so an enumerator that was never moved reports "not
          // started" first; an element read as null also leaves currentObject null, and Current
          // throws "Collection modified." for it too.
          if (currentIndex == -1)
            throw new global::System.InvalidOperationException("Enumeration not started.");
          if (currentIndex > currentSize - 1)
            throw new global::System.InvalidOperationException("Enumeration finished.");
          if (currentObject == null)
            throw new global::System.InvalidOperationException("Collection modified.");
          return (IMeasurementParameterProxy)currentObject;
        }
      }

      // Type-unsafe IEnumerator.Current
      object IEnumerator.Current {
        get {
          return Current;
        }
      }

      /// <summary>
      /// Advances only while the next index is below the live count and that count still equals the
      /// snapshot; with a snapshot of 3, a single Add raises the count to 4 and MoveNext returns
      /// false without moving.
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
      /// The position is rewound before the counts are compared, so even when this throws, the
      /// enumerator is already back before the first element.
      /// </summary>
      public void Reset() {

        currentIndex = -1;

        currentObject = null;

        if (collectionRef.Count != currentSize) {

          throw new InvalidOperationException("Collection modified.");

        }

      }


      /// <summary>
      /// Clears only the position; it releases no native resource and keeps its reference to the
      /// vector.
      /// </summary>
      public void Dispose() {
          currentIndex = -1;
          currentObject = null;
      }
    }

  public void Clear() {
    NativeBindings.CSharp_MeasurementParameterVector_Clear(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passes the element's native pointer taken from IMeasurementParameterProxy.GetCPtr; there is no
  /// managed null check before the native call.
  /// </summary>
  public void Add(IMeasurementParameterProxy x) {
    NativeBindings.CSharp_MeasurementParameterVector_Add(swigCPtr, IMeasurementParameterProxy.GetCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// size and capacity stay private and are exposed as int through Count and Capacity.
  /// </summary>
  private uint size() {
    uint ret = NativeBindings.CSharp_MeasurementParameterVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private uint capacity() {
    uint ret = NativeBindings.CSharp_MeasurementParameterVector_capacity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void reserve(uint n) {
    NativeBindings.CSharp_MeasurementParameterVector_reserve(swigCPtr, n);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public MeasurementParameterVector() : this(NativeBindings.CSharp_new_MeasurementParameterVector__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Copies through native code; a null other reaches it as a zero handle via GetVectorHandle.
  /// </summary>
  public MeasurementParameterVector(MeasurementParameterVector other) : this(NativeBindings.CSharp_new_MeasurementParameterVector__SWIG_1(MeasurementParameterVector.GetVectorHandle(other)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public MeasurementParameterVector(int capacity) : this(NativeBindings.CSharp_new_MeasurementParameterVector__SWIG_2(capacity), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Both getitemcopy and getitem wrap a non-zero pointer with ownership false, so disposing the
  /// returned proxy does not delete the element, and a zero pointer becomes null; the pending
  /// exception is checked only after wrapping.
  /// </summary>
  private IMeasurementParameterProxy getitemcopy(int index) {
    global::System.IntPtr cPtr = NativeBindings.CSharp_MeasurementParameterVector_getitemcopy(swigCPtr, index);
    IMeasurementParameterProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IMeasurementParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private IMeasurementParameterProxy getitem(int index) {
    global::System.IntPtr cPtr = NativeBindings.CSharp_MeasurementParameterVector_getitem(swigCPtr, index);
    IMeasurementParameterProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IMeasurementParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private void setitem(int index, IMeasurementParameterProxy val) {
    NativeBindings.CSharp_MeasurementParameterVector_setitem(swigCPtr, index, IMeasurementParameterProxy.GetCPtr(val));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void AddRange(MeasurementParameterVector values) {
    NativeBindings.CSharp_MeasurementParameterVector_AddRange(swigCPtr, MeasurementParameterVector.GetVectorHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The result owns its native memory, so the caller is responsible for disposing it; a zero
  /// pointer yields null.
  /// </summary>
  public MeasurementParameterVector GetRange(int index, int count) {
    global::System.IntPtr cPtr = NativeBindings.CSharp_MeasurementParameterVector_GetRange(swigCPtr, index, count);
    MeasurementParameterVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new MeasurementParameterVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Insert, InsertRange, RemoveAt, RemoveRange, Reverse(index, count) and SetRange do no managed
  /// bounds checks; bad indexes are reported only through the pending-exception check.
  /// </summary>
  public void Insert(int index, IMeasurementParameterProxy x) {
    NativeBindings.CSharp_MeasurementParameterVector_Insert(swigCPtr, index, IMeasurementParameterProxy.GetCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void InsertRange(int index, MeasurementParameterVector values) {
    NativeBindings.CSharp_MeasurementParameterVector_InsertRange(swigCPtr, index, MeasurementParameterVector.GetVectorHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveAt(int index) {
    NativeBindings.CSharp_MeasurementParameterVector_RemoveAt(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void RemoveRange(int index, int count) {
    NativeBindings.CSharp_MeasurementParameterVector_RemoveRange(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Static, so no existing vector is involved; like GetRange, the new vector owns its native
  /// memory.
  /// </summary>
  public static MeasurementParameterVector Repeat(IMeasurementParameterProxy value, int count) {
    global::System.IntPtr cPtr = NativeBindings.CSharp_MeasurementParameterVector_Repeat(IMeasurementParameterProxy.GetCPtr(value), count);
    MeasurementParameterVector ret = (cPtr == global::System.IntPtr.Zero) ? null : new MeasurementParameterVector(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void Reverse() {
    NativeBindings.CSharp_MeasurementParameterVector_Reverse__SWIG_0(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Reverse(int index, int count) {
    NativeBindings.CSharp_MeasurementParameterVector_Reverse__SWIG_1(swigCPtr, index, count);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void SetRange(int index, MeasurementParameterVector values) {
    NativeBindings.CSharp_MeasurementParameterVector_SetRange(swigCPtr, index, MeasurementParameterVector.GetVectorHandle(values));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Contains, IndexOf, LastIndexOf and Remove hand native code the pointer returned by
  /// IMeasurementParameterProxy.GetCPtr for value, and return the native result unchanged.
  /// </summary>
  public bool Contains(IMeasurementParameterProxy value) {
    bool ret = NativeBindings.CSharp_MeasurementParameterVector_Contains(swigCPtr, IMeasurementParameterProxy.GetCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int IndexOf(IMeasurementParameterProxy value) {
    int ret = NativeBindings.CSharp_MeasurementParameterVector_IndexOf(swigCPtr, IMeasurementParameterProxy.GetCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int LastIndexOf(IMeasurementParameterProxy value) {
    int ret = NativeBindings.CSharp_MeasurementParameterVector_LastIndexOf(swigCPtr, IMeasurementParameterProxy.GetCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool Remove(IMeasurementParameterProxy value) {
    bool ret = NativeBindings.CSharp_MeasurementParameterVector_Remove(swigCPtr, IMeasurementParameterProxy.GetCPtr(value));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
