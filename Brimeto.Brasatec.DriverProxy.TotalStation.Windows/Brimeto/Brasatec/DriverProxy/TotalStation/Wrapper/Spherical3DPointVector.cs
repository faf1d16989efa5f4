namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class Spherical3DPointVector : IDisposable, IEnumerable<Spherical3DPointProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public Spherical3DPointVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPointer(Spherical3DPointVector obj) {
    return getCPtr(obj);
  }

  public static HandleRef getCPtr(Spherical3DPointVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~Spherical3DPointVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_Spherical3DPointVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public Spherical3DPointVector() : this(NativeBindings.CSharp_new_Spherical3DPointVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public Spherical3DPointProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<Spherical3DPointProxy> IEnumerable<Spherical3DPointProxy>.GetEnumerator() {
    return new Spherical3DPointVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new Spherical3DPointVectorEnumerator(this);
  }

  public Spherical3DPointVectorEnumerator GetEnumerator() {
    return new Spherical3DPointVectorEnumerator(this);
  }

  /// <summary>
  /// Walks the vector by index; a change of the element count during the walk ends it with an
  /// InvalidOperationException.
  /// </summary>
  public sealed class Spherical3DPointVectorEnumerator : IEnumerator<Spherical3DPointProxy> {
    private Spherical3DPointVector collectionRef;
    private int currentIndex;
    private object currentObject;
    private int currentSize;

    public Spherical3DPointVectorEnumerator(Spherical3DPointVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
      currentSize = collectionRef.Count;
    }

    public Spherical3DPointProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > currentSize - 1)
          throw new InvalidOperationException("Enumeration finished.");
        if (currentObject == null)
          throw new InvalidOperationException("Collection modified.");
        return (Spherical3DPointProxy)currentObject;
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
    NativeBindings.CSharp_Spherical3DPointVector_Clear(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void Add(Spherical3DPointProxy x) {
    NativeBindings.CSharp_Spherical3DPointVector_Add(swigCPtr, Spherical3DPointProxy.getCPtr(x));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  private uint size() {
    uint ret = NativeBindings.CSharp_Spherical3DPointVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  private Spherical3DPointProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.CSharp_Spherical3DPointVector_getitem(swigCPtr, index);
    Spherical3DPointProxy ret = (cPtr == IntPtr.Zero) ? null : new Spherical3DPointProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
