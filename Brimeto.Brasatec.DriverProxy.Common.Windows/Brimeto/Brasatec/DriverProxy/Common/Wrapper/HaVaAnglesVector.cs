/*
 * Wraps a vector of HaVaAnglesProxy elements held in native memory behind the standard .NET list
 * interfaces, so managed code can index, search, copy and enumerate it like a List. Every
 * operation forwards to a BrimetoBrasatecCommonPINVOKE entry point using the native pointer kept
 * in swigCPtr. After each call it checks for a pending native exception and rethrows it in managed
 * code. swigCMemOwn decides whether Dispose or the finalizer deletes the native vector, and the
 * nested enumerator reads elements back through the indexer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class HaVaAnglesVector : global::System.IDisposable, global::System.Collections.IEnumerable, global::System.Collections.Generic.IList<HaVaAnglesProxy>, global::System.Collections.Generic.ICollection<HaVaAnglesProxy>
{
  /// <summary>
  /// Enumerator that walks the vector by index. It records Count at construction and treats any
  /// later change in Count as a modification.
  /// </summary>
  public sealed class HaVaAnglesVectorEnumerator : global::System.Collections.IEnumerator, global::System.Collections.Generic.IEnumerator<HaVaAnglesProxy>, global::System.IDisposable {
    private HaVaAnglesVector collectionRef;
    /// <summary>
    /// Starts at -1, meaning not started; MoveNext advances it to 0 through Count-1.
    /// </summary>
    private int currentIndex;
    /// <summary>
    /// Holds the element fetched by the last successful MoveNext, or null once enumeration stops,
    /// is reset or is disposed.
    /// </summary>
    private object currentObject;
    /// <summary>
    /// The Count snapshot that MoveNext and Reset compare against the live size to detect changes
    /// to the collection.
    /// </summary>
    private int currentSize;
    public HaVaAnglesVectorEnumerator(HaVaAnglesVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }
    public HaVaAnglesProxy Current {
      get {
        // Checked in order: not started, past the end, then no element held. MoveNext sets
        // currentObject to null whenever it fails, so this last check also fires after a failed
        // MoveNext.
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (HaVaAnglesProxy)currentObject;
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
      // Advancing needs both a next index and an unchanged size. Example: with Count 3 the index
      // goes from -1 to 0, 1 and 2; at 2, 3 < 3 is false, so MoveNext returns false. A Count that
      // differs from currentSize also stops the walk.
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
      // Rewinds before checking the size, so the index is already reset even when this throws.
      if (collectionRef.Count != currentSize) {
        throw new InvalidOperationException("Collection modified.");
      }
    }
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }
  /// <summary>
  /// Native pointer to the vector. It becomes IntPtr.Zero after Dispose, which makes a second
  /// Dispose do nothing.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native vector on Dispose. The public constructors pass
  /// true, and so do GetRange and Repeat for the vectors they return.
  /// </summary>
  protected bool swigCMemOwn;
  public HaVaAnglesVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }
  public static HandleRef getCPtr(HaVaAnglesVector obj) {
    // A null wrapper is passed to native calls as a zero pointer rather than throwing.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }
~HaVaAnglesVector() {
  Dispose();
}
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the native delete, so a repeated Dispose, for example from
          // the finalizer, cannot delete the same native vector twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_HaVaAnglesVector(swigCPtr);
        }
        // The handle is zeroed even when the memory is not owned, so the wrapper stops referring
        // to the native vector either way.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Called on every Dispose, so after an explicit Dispose the finalizer is skipped.
      System.GC.SuppressFinalize(this);
    }
  }
  // ICollection<HaVaAnglesProxy> and IList<HaVaAnglesProxy> methods and properties.
  public HaVaAnglesVector(System.Collections.ICollection c) : this() {
    if (c == null)
      throw new ArgumentNullException("c");
    foreach (HaVaAnglesProxy element in c) {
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

  public HaVaAnglesProxy this[int index]  {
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
      // Refuses a capacity below the current element count; accepted values are cast to uint for
      // the native reserve call.
      if (value < size())
        throw new ArgumentOutOfRangeException("Capacity");
      reserve((uint)value);
    }
  }

  public int Count {
    get {
      // The native size is unsigned and is cast to int here.
      return (int)size();
    }
  }

  public bool IsSynchronized {
    get {
      return false;
    }
  }

  public void CopyTo(HaVaAnglesProxy[] array)
  {
    CopyTo(0, array, 0, this.Count);
  }

  public void CopyTo(HaVaAnglesProxy[] array, int arrayIndex)
  {
    CopyTo(0, array, arrayIndex, this.Count);
  }

  public void CopyTo(int index, HaVaAnglesProxy[] array, int arrayIndex, int count)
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
    // The source and target ranges are both checked before anything is copied. Example: with Count
    // 3, index 1 and count 2 pass because 1+2 = 3, but index 2 and count 2 throw.
    if (index+count > this.Count || arrayIndex+count > array.Length)
      throw new ArgumentException("Number of elements to copy is too large.");
    for (int i=0; i<count; i++)
      array.SetValue(getitemcopy(index+i), arrayIndex+i);
  }

  IEnumerator<HaVaAnglesProxy> System.Collections.Generic.IEnumerable<HaVaAnglesProxy>.GetEnumerator() {
    return new HaVaAnglesVectorEnumerator(this);
  }

  IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new HaVaAnglesVectorEnumerator(this);
  }

  /// <summary>
  /// This public overload returns the concrete enumerator type; the two explicit interface versions
  /// return the same kind of object.
  /// </summary>
  public HaVaAnglesVectorEnumerator GetEnumerator() {
    return new HaVaAnglesVectorEnumerator(this);
  }

  public void Clear() {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Clear(swigCPtr);
    // A native failure is stored as a pending exception instead of crossing into managed code;
    // each method rethrows it right after its native call returns.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void Add(HaVaAnglesProxy x) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Add(swigCPtr, HaVaAnglesProxy.getCPtr(x));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The unsigned count behind Count and the Capacity range check.
  /// </summary>
  private uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  private uint capacity() {
    uint ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_capacity(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  private void reserve(uint n) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_reserve(swigCPtr, n);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The base constructor runs first, creating and wrapping the native vector with ownership; the
  /// pending-exception check can only run afterwards, in the body.
  /// </summary>
  public HaVaAnglesVector() : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesVector__SWIG_0(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Builds a new owned native vector from other's pointer. A null other is passed as a zero
  /// pointer by getCPtr.
  /// </summary>
  public HaVaAnglesVector(HaVaAnglesVector other) : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesVector__SWIG_1(HaVaAnglesVector.getCPtr(other)), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public HaVaAnglesVector(int capacity) : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesVector__SWIG_2(capacity), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  private HaVaAnglesProxy getitemcopy(int index) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_getitemcopy(swigCPtr, index);
    // A zero pointer becomes null. Otherwise the element is wrapped with false passed as the
    // ownership flag, the same argument this class uses for memory it must not delete.
    HaVaAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new HaVaAnglesProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  private HaVaAnglesProxy getitem(int index) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_getitem(swigCPtr, index);
    // The proxy is built before the pending-exception check, so a native failure throws here
    // instead of returning this proxy.
    HaVaAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new HaVaAnglesProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  private void setitem(int index, HaVaAnglesProxy val) {
    // A null value is passed as a zero pointer through HaVaAnglesProxy.getCPtr.
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_setitem(swigCPtr, index, HaVaAnglesProxy.getCPtr(val));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void AddRange(HaVaAnglesVector values) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_AddRange(swigCPtr, HaVaAnglesVector.getCPtr(values));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public HaVaAnglesVector GetRange(int index, int count) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_GetRange(swigCPtr, index, count);
    // The returned range is a separate native vector, wrapped with ownership so its own Dispose or
    // finalizer deletes it.
    HaVaAnglesVector ret = (cPtr == IntPtr.Zero) ? null : new HaVaAnglesVector(cPtr, true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void Insert(int index, HaVaAnglesProxy x) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Insert(swigCPtr, index, HaVaAnglesProxy.getCPtr(x));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void InsertRange(int index, HaVaAnglesVector values) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_InsertRange(swigCPtr, index, HaVaAnglesVector.getCPtr(values));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void RemoveAt(int index) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_RemoveAt(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void RemoveRange(int index, int count) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_RemoveRange(swigCPtr, index, count);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public static HaVaAnglesVector Repeat(HaVaAnglesProxy value, int count) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Repeat(HaVaAnglesProxy.getCPtr(value), count);
    // Static, so no existing vector is involved. A non-zero pointer becomes a new owning wrapper,
    // and a zero pointer yields null.
    HaVaAnglesVector ret = (cPtr == IntPtr.Zero) ? null : new HaVaAnglesVector(cPtr, true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void Reverse() {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Reverse__SWIG_0(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void Reverse(int index, int count) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Reverse__SWIG_1(swigCPtr, index, count);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public void SetRange(int index, HaVaAnglesVector values) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_SetRange(swigCPtr, index, HaVaAnglesVector.getCPtr(values));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public bool Contains(HaVaAnglesProxy value) {
    // Contains, IndexOf, LastIndexOf and Remove pass only the element's native pointer; the match
    // itself is decided by the native code.
    bool ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Contains(swigCPtr, HaVaAnglesProxy.getCPtr(value));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int IndexOf(HaVaAnglesProxy value) {
    int ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_IndexOf(swigCPtr, HaVaAnglesProxy.getCPtr(value));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int LastIndexOf(HaVaAnglesProxy value) {
    int ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_LastIndexOf(swigCPtr, HaVaAnglesProxy.getCPtr(value));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public bool Remove(HaVaAnglesProxy value) {
    bool ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesVector_Remove(swigCPtr, HaVaAnglesProxy.getCPtr(value));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
