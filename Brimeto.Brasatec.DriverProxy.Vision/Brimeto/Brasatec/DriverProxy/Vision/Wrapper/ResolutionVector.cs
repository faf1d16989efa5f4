/*
 * Presents a native vector of resolution entries as a read-only, enumerable list. Count and the
 * indexer call the native size and getitem functions on every access. The nested enumerator walks
 * indices 0 to Count-1 through that indexer, so each step makes native calls and sees the vector's
 * size at that moment. Only an owning instance deletes the native vector, once, through Dispose or
 * the finalizer. Each native call is followed by an ErrorState check that throws any pending
 * error.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using CameraFeatures;

public class ResolutionVector : IEnumerable<ResolutionProxy>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ResolutionVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ResolutionVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ResolutionVector() {
    Dispose();
  }

  /// <summary>
  /// Ownership is cleared before the delete and the handle is zeroed after it, so repeated calls
  /// and the later finalizer do nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_ResolutionVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public ResolutionProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The unsigned native size is converted to int by an unchecked cast.
      return (int)size();
    }
  }

  IEnumerator<ResolutionProxy> IEnumerable<ResolutionProxy>.GetEnumerator() {
    return new ResolutionVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ResolutionVectorEnumerator(this);
  }

  /// <summary>
  /// foreach binds to this public overload and gets the concrete enumerator instead of going
  /// through the interface.
  /// </summary>
  public ResolutionVectorEnumerator GetEnumerator() {
    return new ResolutionVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class ResolutionVectorEnumerator : IEnumerator<ResolutionProxy>, IDisposable, System.Collections.IEnumerator {
    private ResolutionVector collectionRef;
    /// <summary>
    /// A value of -1 means "before the first element". After MoveNext returns false, the index
    /// stays on the last valid element.
    /// </summary>
    private int currentIndex;
    private object currentObject;

    public ResolutionVectorEnumerator(ResolutionVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ResolutionProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // This fires only if Count has fallen below currentIndex+1 since the last move. After a
        // normal end the index sits on the final element, so Current still returns that element.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ResolutionProxy)currentObject;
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
      // With 3 items the index goes -1, 0, 1, 2. At 2 the test 3<3 fails, so the call returns
      // false and the index stays at 2. An empty vector returns false on the first call.
      bool moveOkay = (currentIndex+1 < size) && (size != 0);
      if (moveOkay) {
        currentIndex++;
        // The item is fetched once and cached, and Current returns this cached value rather than
        // fetching it again.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// This only resets the position, like Reset. The collection and the cached item are left
    /// untouched.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeMethods.ResolutionVector_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public ResolutionProxy getitem(int index) {
    // There is no managed bounds check. The index goes straight to native code, and any error it
    // raises is thrown after the call.
    ResolutionProxy ret = (ResolutionProxy)NativeMethods.ResolutionVector_getitem(swigCPtr, index);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Allocates a new native vector that this wrapper owns and must delete.
  /// </summary>
  public ResolutionVector() : this(NativeMethods.new_ResolutionVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
