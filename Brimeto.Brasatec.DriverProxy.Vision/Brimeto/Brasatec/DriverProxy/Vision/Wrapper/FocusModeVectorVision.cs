/*
 * Wraps a native vector of FocusModeProxy values as a read-only .NET collection. A HandleRef
 * points at the native vector, and an ownership flag decides whether Dispose deletes it or only
 * clears the handle. Count and the indexer call size and getitem, which reach
 * CameraFeatures.NativeMethods and raise any pending native error. The nested enumerator steps
 * through the vector by index using Count and the indexer.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class FocusModeVectorVision : IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy> {
  /// <summary>
  /// Native pointer; after Dispose it is a zero handle, which later native calls then receive.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// When false, as for vectors borrowed from other native objects through the internal
  /// constructor, the native memory is left alone.
  /// </summary>
  protected bool swigCMemOwn
  ;

  internal FocusModeVectorVision(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null becomes a zero handle so callers can pass a missing vector to native methods.
  /// </summary>
  internal static HandleRef GetHandle(FocusModeVectorVision obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FocusModeVectorVision() {
    Dispose();
  }

  public virtual void Dispose() {
    // Locked so two concurrent Dispose calls cannot both delete; the zeroed handle makes any later
    // call skip the delete.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          CameraFeatures.NativeMethods.delete_FocusModeVectorVision(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The native uint size is narrowed to int, the type the indexer and enumerator use.
      return (int)size();
    }
  }

  IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy> IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>.GetEnumerator() {
    return new FocusModeVectorVisionEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new FocusModeVectorVisionEnumerator(this);
  }

  public FocusModeVectorVisionEnumerator GetEnumerator() {
    return new FocusModeVectorVisionEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class FocusModeVectorVisionEnumerator : System.Collections.Generic.IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy>, System.Collections.IEnumerator {
    private FocusModeVectorVision collectionRef;
    private int currentIndex;
    private object currentObject;

    public FocusModeVectorVisionEnumerator(FocusModeVectorVision collection) {
      collectionRef = collection;
      // Starting at -1 means MoveNext must run before Current is read.
      currentIndex = -1;
      currentObject = null;
    }

    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // The check uses Count read at this moment, so it throws only if the vector now holds
        // fewer than currentIndex+1 items.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)currentObject;
      }
    }
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Count is fetched from native code on each step. For two items, the first two calls move to
      // indexes 0 and 1, and the third returns false without moving.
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
    uint ret = CameraFeatures.NativeMethods.FocusModeVectorVision_size(swigCPtr);
    // Native errors are held in ErrorState; checking Pending here raises them as an exception
    // before the size is returned.
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy getitem(int index) {
    int ret = CameraFeatures.NativeMethods.FocusModeVectorVision_getitem(swigCPtr, index);
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    // The native element is an int, and the cast reinterprets it as FocusModeProxy without
    // validating it.
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)ret;
  }

  /// <summary>
  /// Creates an empty native vector that this wrapper owns, so Dispose deletes it.
  /// </summary>
  public FocusModeVectorVision() : this(CameraFeatures.NativeMethods.new_FocusModeVectorVision(), true) {
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
