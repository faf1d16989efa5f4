namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ImageFormatTypeVector : IDisposable, IEnumerable<ImageFormatTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ImageFormatTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ImageFormatTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ImageFormatTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ImageFormatTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ImageFormatTypeVector() : this(global::CameraFeatures.NativeMethods.new_ImageFormatTypeVector(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public ImageFormatTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<ImageFormatTypeProxy> IEnumerable<ImageFormatTypeProxy>.GetEnumerator() {
    return new ImageFormatTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ImageFormatTypeVectorEnumerator(this);
  }

  public ImageFormatTypeVectorEnumerator GetEnumerator() {
    return new ImageFormatTypeVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class ImageFormatTypeVectorEnumerator : IEnumerator<ImageFormatTypeProxy> {
    private ImageFormatTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public ImageFormatTypeVectorEnumerator(ImageFormatTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public ImageFormatTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (ImageFormatTypeProxy)currentObject;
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
    global::CameraFeatures.NativeMethods.ImageFormatTypeVector_Clear(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public void Add(ImageFormatTypeProxy x) {
    global::CameraFeatures.NativeMethods.ImageFormatTypeVector_Add(swigCPtr, (int)x);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  private uint size() {
    uint ret = global::CameraFeatures.NativeMethods.ImageFormatTypeVector_size(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  private ImageFormatTypeProxy getitem(int index) {
    ImageFormatTypeProxy ret = (ImageFormatTypeProxy)global::CameraFeatures.NativeMethods.ImageFormatTypeVector_getitem(swigCPtr, index);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }
}

}
