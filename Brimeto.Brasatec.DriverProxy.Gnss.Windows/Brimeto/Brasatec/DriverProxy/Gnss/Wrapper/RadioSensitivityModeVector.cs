/*
 * Wraps a native vector of radio sensitivity modes as an enumerable, indexable, read-only
 * collection. Count comes from size and the indexer from getitem, and each call crosses into
 * NativeBindings before checking for a pending native exception. Enumeration goes through the
 * nested enumerator, which asks for the count and the next element on each step. Only an instance
 * built with the ownership flag set deletes its native vector, which happens on Dispose or
 * finalization.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class RadioSensitivityModeVector : IEnumerable<RadioSensitivityModeProxy> {
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native vector. It is false for instances wrapping memory owned
  /// elsewhere.
  /// </summary>
  protected bool swigCMemOwn;

  internal RadioSensitivityModeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(RadioSensitivityModeVector obj) {
    // A null vector yields a zero handle rather than a NullReferenceException.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~RadioSensitivityModeVector() {
    Dispose();
  }

  /// <summary>
  /// The lock keeps the finalizer and an explicit call from interleaving. Because ownership is
  /// cleared before the delete and the handle zeroed after, the delete happens at most once.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_RadioSensitivityModeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public RadioSensitivityModeProxy this[int index]  {
    get {
      // Each index access is a native call through getitem, and nothing is cached in managed
      // memory.
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The unsigned native size is cast to int, so counts above int.MaxValue wrap to negative.
      return (int)size();
    }
  }

  IEnumerator<RadioSensitivityModeProxy> IEnumerable<RadioSensitivityModeProxy>.GetEnumerator() {
    return new RadioSensitivityModeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new RadioSensitivityModeVectorEnumerator(this);
  }

  /// <summary>
  /// foreach picks this typed overload, which avoids going through the interface.
  /// </summary>
  public RadioSensitivityModeVectorEnumerator GetEnumerator() {
    return new RadioSensitivityModeVectorEnumerator(this);
  }

  public sealed class RadioSensitivityModeVectorEnumerator : IEnumerator<RadioSensitivityModeProxy>, IEnumerator
  {
    private RadioSensitivityModeVector collectionRef;
    private int currentIndex;
    /// <summary>
    /// Holds the element last fetched by MoveNext, boxed as object. Current unboxes it back to the
    /// enum.
    /// </summary>
    private object currentObject;

    public RadioSensitivityModeVectorEnumerator(RadioSensitivityModeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public RadioSensitivityModeProxy Current {
      get {
        // -1 is the state after construction, Reset or Dispose.
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // This catches only a vector that has shrunk past the current index. A failed MoveNext
        // leaves the index on the last element, so Current still returns that element.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (RadioSensitivityModeProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // With 3 items the index moves -1, 0, 1, 2 and then stops, because 2+1<3 is false. An empty
      // vector fails on the first call.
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
    
    /// <summary>
    /// Resets the position only; the vector is not disposed.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeBindings.RadioSensitivityModeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public RadioSensitivityModeProxy getitem(int index) {
    // The int returned by native code is cast directly to the enum.
    RadioSensitivityModeProxy ret = (RadioSensitivityModeProxy)NativeBindings.RadioSensitivityModeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// true means this wrapper owns the newly created native vector and deletes it on Dispose.
  /// </summary>
  public RadioSensitivityModeVector() : this(NativeBindings.new_RadioSensitivityModeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}
}
