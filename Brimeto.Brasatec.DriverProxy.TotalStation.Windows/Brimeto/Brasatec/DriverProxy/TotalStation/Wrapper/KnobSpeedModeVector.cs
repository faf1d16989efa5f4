/*
 * Exposes a native vector of knob speed modes as a read-only enumerable of KnobSpeedModeProxy
 * values. The indexer, Count and the nested enumerator all reach native code through getitem and
 * size, which rethrow any exception the native side left pending. The enumerator asks for Count
 * afresh on each MoveNext and loads elements one index at a time, so changes in the native vector
 * show up during enumeration. The parameterless constructor creates and owns a new native vector,
 * and the internal constructor wraps a given pointer with the ownership it is told.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class KnobSpeedModeVector : IEnumerable<KnobSpeedModeProxy>
 {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal KnobSpeedModeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(KnobSpeedModeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~KnobSpeedModeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_KnobSpeedModeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public KnobSpeedModeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The cast from the native uint size to int is unchecked.
      return (int)size();
    }
  }

  IEnumerator<KnobSpeedModeProxy> IEnumerable<KnobSpeedModeProxy>.GetEnumerator() {
    return new KnobSpeedModeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new KnobSpeedModeVectorEnumerator(this);
  }

  public KnobSpeedModeVectorEnumerator GetEnumerator() {
    return new KnobSpeedModeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class KnobSpeedModeVectorEnumerator : System.Collections.Generic.IEnumerator<KnobSpeedModeProxy>, System.IDisposable
    {
    /// <summary>
    /// Holding the collection here keeps the vector wrapper reachable for the enumerator's
    /// lifetime.
    /// </summary>
    private KnobSpeedModeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public KnobSpeedModeVectorEnumerator(KnobSpeedModeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public KnobSpeedModeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // After MoveNext returns false the index stays on the last element, so this throws only
        // when the native vector has shrunk since that element was read.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (KnobSpeedModeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Example: with size 2, the calls return true (index 0), true (index 1) and then false,
      // because 1+1 < 2 fails and the index stays 1. An empty vector returns false at once.
      bool moveOkay = (currentIndex+1 < size) && (size != 0);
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
    public void Dispose(){
      // Setting the index back to -1 makes Current throw the not-started exception after disposal.
      currentIndex = -1;
      currentObject = null;
    }
  }
  public KnobSpeedModeVector() : this(NativeBindings.CSharp_new_KnobSpeedModeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public uint size() {
    uint ret = NativeBindings.CSharp_KnobSpeedModeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public KnobSpeedModeProxy getitem(int index) {
    int ret = NativeBindings.CSharp_KnobSpeedModeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The int from native code becomes the enum value unchecked.
    return (KnobSpeedModeProxy)ret;
  }

}

}
