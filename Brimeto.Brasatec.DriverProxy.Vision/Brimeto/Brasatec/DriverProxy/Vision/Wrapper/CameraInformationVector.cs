/*
 * Wraps a natively allocated vector of camera information records behind a read-only indexer, a
 * `Count` and a typed enumerator. The instance holds a handle to the native vector plus a flag
 * saying whether it owns it; `Dispose` or the finalizer frees owned memory once and then zeroes
 * the handle. Each native call is followed by a check of `NativeMethods.ErrorState`, so a pending
 * native error surfaces as a managed exception. Enumeration reads `Count` on every `MoveNext`, so
 * a change in size during iteration is noticed.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class CameraInformationVector : IEnumerable<CameraInformationProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// When cMemoryOwn is false the pointer is only borrowed, and Dispose just drops the handle
  /// without deleting the native vector.
  /// </summary>
  internal CameraInformationVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so callers can pass null to native methods instead of
  /// hitting a NullReferenceException here.
  /// </summary>
  internal static HandleRef GetHandle(CameraInformationVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~CameraInformationVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The ownership flag is cleared and the handle zeroed, so a second Dispose (for example,
      // explicit and then finalizer) deletes nothing again.
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_CameraInformationVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public CameraInformationProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<CameraInformationProxy> IEnumerable<CameraInformationProxy>.GetEnumerator() {
    return new CameraInformationVectorEnumerator(this);
  }
  IEnumerator IEnumerable.GetEnumerator() {
    return new CameraInformationVectorEnumerator(this);
  }

  public CameraInformationVectorEnumerator GetEnumerator() {
    return new CameraInformationVectorEnumerator(this);
  }

  // Type-safe enumerator
  /// Note that the IEnumerator documentation requires an InvalidOperationException to be thrown
  /// whenever the collection is modified. This has been done for changes in the size of the
  /// collection but not when one of the elements of the collection is modified as it is a bit
  /// tricky to detect unmanaged code that modifies the collection under our feet.
  public sealed class CameraInformationVectorEnumerator : IEnumerator<CameraInformationProxy> {
    /// <summary>
    /// The enumerator holds a reference to the wrapper, which keeps it and its native vector from
    /// being finalized during iteration.
    /// </summary>
    private CameraInformationVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public CameraInformationVectorEnumerator(CameraInformationVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public CameraInformationProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // MoveNext never moves past Count - 1, so this only triggers if the collection shrank, for
        // example after reaching index 3 of a vector now holding 3 items.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        // Returns the element fetched in MoveNext rather than fetching it again.
        return (CameraInformationProxy)currentObject;
      }
    }

    // IEnumerator
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    // IEnumerator
    public bool MoveNext() {
      int size = collectionRef.Count;
      // For size 2: index -1 moves to 0, then 0 moves to 1, then 1 + 1 < 2 fails and the
      // enumerator stays on index 1.
      bool moveOkay = (currentIndex+1 < size) && (size != 0);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    // IEnumerator
    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeMethods.CameraInformationVector_size(swigCPtr);
    // Native errors are recorded, not thrown across the boundary, so they are checked and rethrown
    // right after the call returns.
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public CameraInformationProxy getitem(int index) {
    CameraInformationProxy ret = (CameraInformationProxy)NativeMethods.CameraInformationVector_getitem(swigCPtr, index);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates a new native vector that this wrapper owns and will delete on Dispose.
  /// </summary>
  public CameraInformationVector() : this(NativeMethods.new_CameraInformationVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }
}
}
