/*
 * Wraps a native vector of capture parameter types as a read-only .NET collection. The wrapper
 * holds a HandleRef to the native vector and a flag saying whether it must delete it. Dispose,
 * which the finalizer also runs, releases the vector once and zeroes the handle. Count and the
 * indexer go through size and getitem, which call CameraFeatures.NativeMethods and then raise any
 * pending native error. The nested enumerator walks the vector by index through the indexer.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class CaptureParameterTypeVector : IEnumerable<CaptureParameterTypeProxy> {
  /// <summary>
  /// Native pointer; Dispose replaces it with a zero handle, which later native calls then receive.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this wrapper must delete the native vector; it is cleared before the delete so
  /// the delete happens at most once.
  /// </summary>
  protected bool swigCMemOwn
  ;

  /// <summary>
  /// Wraps an existing native pointer; with cMemoryOwn false, Dispose only clears the handle and
  /// never deletes the vector.
  /// </summary>
  internal CaptureParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(CaptureParameterTypeVector obj) {
    // A null wrapper maps to a zero handle, so it can still be passed to native calls.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~CaptureParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock stops concurrent callers from both reaching the delete; a later call finds a zero
    // handle and skips it.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          CameraFeatures.NativeMethods.delete_CaptureParameterTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public CaptureParameterTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // size returns uint, and the cast to int gives the bound the enumerator checks against.
      return (int)size();
    }
  }

  IEnumerator<CaptureParameterTypeProxy> IEnumerable<CaptureParameterTypeProxy>.GetEnumerator() {
    return new CaptureParameterTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new CaptureParameterTypeVectorEnumerator(this);
  }

  public CaptureParameterTypeVectorEnumerator GetEnumerator() {
    return new CaptureParameterTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class CaptureParameterTypeVectorEnumerator : System.Collections.Generic.IEnumerator<CaptureParameterTypeProxy>, System.Collections.IEnumerator {
    private CaptureParameterTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public CaptureParameterTypeVectorEnumerator(CaptureParameterTypeVector collection) {
      collectionRef = collection;
      // -1 marks the position before the first item, so Current throws until MoveNext has
      // succeeded once.
      currentIndex = -1;
      currentObject = null;
    }

    public CaptureParameterTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (CaptureParameterTypeProxy)currentObject;
      }
    }
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      // Count is re-read on every step, so each MoveNext makes a native size call. With three
      // items, calls succeed for indexes 0, 1 and 2; the fourth returns false and leaves
      // currentIndex at 2.
      int size = collectionRef.Count;
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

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
    uint ret = CameraFeatures.NativeMethods.CaptureParameterTypeVector_size(swigCPtr);
    // Native failures are recorded in ErrorState, and checking Pending right after the call raises
    // them before the result is used.
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public CaptureParameterTypeProxy getitem(int index) {
    int ret = CameraFeatures.NativeMethods.CaptureParameterTypeVector_getitem(swigCPtr, index);
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    // The element comes back as an int, and this cast maps it onto CaptureParameterTypeProxy
    // without checking that it is a defined value.
    return (CaptureParameterTypeProxy)ret;
  }

  /// <summary>
  /// Allocates an empty native vector owned by this wrapper, so Dispose will delete it.
  /// </summary>
  public CaptureParameterTypeVector() : this(CameraFeatures.NativeMethods.new_CaptureParameterTypeVector(), true) {
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
