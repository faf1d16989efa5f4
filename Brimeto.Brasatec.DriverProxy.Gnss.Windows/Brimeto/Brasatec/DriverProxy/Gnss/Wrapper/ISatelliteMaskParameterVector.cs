namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ISatelliteMaskParameterVector : IDisposable, IEnumerable<ISatelliteMaskParameterProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ISatelliteMaskParameterVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISatelliteMaskParameterVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISatelliteMaskParameterVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ISatelliteMaskParameterVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ISatelliteMaskParameterVector() : this(global::App.Gnss.NativeBindings.new_ISatelliteMaskParameterVector(), true) {
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public ISatelliteMaskParameterProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<ISatelliteMaskParameterProxy> IEnumerable<ISatelliteMaskParameterProxy>.GetEnumerator() {
    return new ISatelliteMaskParameterVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ISatelliteMaskParameterVectorEnumerator(this);
  }

  public ISatelliteMaskParameterVectorEnumerator GetEnumerator() {
    return new ISatelliteMaskParameterVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class ISatelliteMaskParameterVectorEnumerator : IEnumerator<ISatelliteMaskParameterProxy> {
    private ISatelliteMaskParameterVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public ISatelliteMaskParameterVectorEnumerator(ISatelliteMaskParameterVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public ISatelliteMaskParameterProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (ISatelliteMaskParameterProxy)currentObject;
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
    global::App.Gnss.NativeBindings.ISatelliteMaskParameterVector_Clear(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public void Add(ISatelliteMaskParameterProxy x) {
    global::App.Gnss.NativeBindings.ISatelliteMaskParameterVector_Add(swigCPtr, ISatelliteMaskParameterProxy.getCPtr(x));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  private uint size() {
    uint ret = global::App.Gnss.NativeBindings.ISatelliteMaskParameterVector_size(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private ISatelliteMaskParameterProxy getitem(int index) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.ISatelliteMaskParameterVector_getitem(swigCPtr, index);
    ISatelliteMaskParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ISatelliteMaskParameterProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
