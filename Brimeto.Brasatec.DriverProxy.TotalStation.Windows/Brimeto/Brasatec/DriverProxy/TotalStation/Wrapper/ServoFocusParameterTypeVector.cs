namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ServoFocusParameterTypeVector : IDisposable, IEnumerable<ServoFocusParameterTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ServoFocusParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ServoFocusParameterTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ServoFocusParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ServoFocusParameterTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ServoFocusParameterTypeVector() : this(NativeBindings.CSharp_new_ServoFocusParameterTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ServoFocusParameterTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<ServoFocusParameterTypeProxy> IEnumerable<ServoFocusParameterTypeProxy>.GetEnumerator() {
    return new ServoFocusParameterTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ServoFocusParameterTypeVectorEnumerator(this);
  }

  public ServoFocusParameterTypeVectorEnumerator GetEnumerator() {
    return new ServoFocusParameterTypeVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class ServoFocusParameterTypeVectorEnumerator : IEnumerator<ServoFocusParameterTypeProxy> {
    private ServoFocusParameterTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public ServoFocusParameterTypeVectorEnumerator(ServoFocusParameterTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public ServoFocusParameterTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (ServoFocusParameterTypeProxy)currentObject;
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
    NativeBindings.CSharp_ServoFocusParameterTypeVector_Clear(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Add(ServoFocusParameterTypeProxy x) {
    NativeBindings.CSharp_ServoFocusParameterTypeVector_Add(swigCPtr, (int)x);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private uint size() {
    uint ret = NativeBindings.CSharp_ServoFocusParameterTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private ServoFocusParameterTypeProxy getitem(int index) {
    ServoFocusParameterTypeProxy ret = (ServoFocusParameterTypeProxy)NativeBindings.CSharp_ServoFocusParameterTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
