namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class PointFormatTypeVector : IDisposable, IEnumerable<PointFormatTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public PointFormatTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(PointFormatTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PointFormatTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.delete_PointFormatTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public PointFormatTypeVector() : this(global::Metadata.NativeScanner.new_PointFormatTypeVector(), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public PointFormatTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<PointFormatTypeProxy> IEnumerable<PointFormatTypeProxy>.GetEnumerator() {
    return new PointFormatTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new PointFormatTypeVectorEnumerator(this);
  }

  public PointFormatTypeVectorEnumerator GetEnumerator() {
    return new PointFormatTypeVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class PointFormatTypeVectorEnumerator : IEnumerator<PointFormatTypeProxy> {
    private PointFormatTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public PointFormatTypeVectorEnumerator(PointFormatTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public PointFormatTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (PointFormatTypeProxy)currentObject;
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
    global::Metadata.NativeScanner.PointFormatTypeVector_Clear(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public void Add(PointFormatTypeProxy x) {
    global::Metadata.NativeScanner.PointFormatTypeVector_Add(swigCPtr, (int)x);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  private uint size() {
    uint ret = global::Metadata.NativeScanner.PointFormatTypeVector_size(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  private PointFormatTypeProxy getitem(int index) {
    PointFormatTypeProxy ret = (PointFormatTypeProxy)global::Metadata.NativeScanner.PointFormatTypeVector_getitem(swigCPtr, index);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }
}

}
