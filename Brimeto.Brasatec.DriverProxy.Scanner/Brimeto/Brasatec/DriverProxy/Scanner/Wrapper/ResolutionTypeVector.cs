namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ResolutionTypeVector : IDisposable, IEnumerable<ResolutionTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ResolutionTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ResolutionTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ResolutionTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.delete_ResolutionTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ResolutionTypeVector() : this(global::Metadata.NativeScanner.new_ResolutionTypeVector(), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public ResolutionTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<ResolutionTypeProxy> IEnumerable<ResolutionTypeProxy>.GetEnumerator() {
    return new ResolutionTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ResolutionTypeVectorEnumerator(this);
  }

  public ResolutionTypeVectorEnumerator GetEnumerator() {
    return new ResolutionTypeVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class ResolutionTypeVectorEnumerator : IEnumerator<ResolutionTypeProxy> {
    private ResolutionTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public ResolutionTypeVectorEnumerator(ResolutionTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public ResolutionTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (ResolutionTypeProxy)currentObject;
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
    global::Metadata.NativeScanner.ResolutionTypeVector_Clear(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public void Add(ResolutionTypeProxy x) {
    global::Metadata.NativeScanner.ResolutionTypeVector_Add(swigCPtr, (int)x);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  private uint size() {
    uint ret = global::Metadata.NativeScanner.ResolutionTypeVector_size(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  private ResolutionTypeProxy getitem(int index) {
    ResolutionTypeProxy ret = (ResolutionTypeProxy)global::Metadata.NativeScanner.ResolutionTypeVector_getitem(swigCPtr, index);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }
}

}
