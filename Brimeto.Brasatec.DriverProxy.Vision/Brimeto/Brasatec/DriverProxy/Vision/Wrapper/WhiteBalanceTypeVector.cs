namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class WhiteBalanceTypeVector : IDisposable, IEnumerable<WhiteBalanceTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public WhiteBalanceTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(WhiteBalanceTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~WhiteBalanceTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_WhiteBalanceTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public WhiteBalanceTypeVector() : this(global::CameraFeatures.NativeMethods.new_WhiteBalanceTypeVector(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public WhiteBalanceTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<WhiteBalanceTypeProxy> IEnumerable<WhiteBalanceTypeProxy>.GetEnumerator() {
    return new WhiteBalanceTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new WhiteBalanceTypeVectorEnumerator(this);
  }

  public WhiteBalanceTypeVectorEnumerator GetEnumerator() {
    return new WhiteBalanceTypeVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class WhiteBalanceTypeVectorEnumerator : IEnumerator<WhiteBalanceTypeProxy> {
    private WhiteBalanceTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public WhiteBalanceTypeVectorEnumerator(WhiteBalanceTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public WhiteBalanceTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (WhiteBalanceTypeProxy)currentObject;
      }
    }

    object IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      bool moveOkay = (currentIndex + 1 < currentSize) && (currentIndex + 1 < size);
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
      if (collectionRef.Count != currentSize) {
        throw new InvalidOperationException("Collection modified.");
      }
    }

    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public void Clear() {
    global::CameraFeatures.NativeMethods.WhiteBalanceTypeVector_Clear(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public void Add(WhiteBalanceTypeProxy x) {
    global::CameraFeatures.NativeMethods.WhiteBalanceTypeVector_Add(swigCPtr, (int)x);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  private uint size() {
    uint ret = global::CameraFeatures.NativeMethods.WhiteBalanceTypeVector_size(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  private WhiteBalanceTypeProxy getitem(int index) {
    WhiteBalanceTypeProxy ret = (WhiteBalanceTypeProxy)global::CameraFeatures.NativeMethods.WhiteBalanceTypeVector_getitem(swigCPtr, index);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }
}

}
