/*
 * Wraps a native vector of antenna type values so managed code can read its size and elements and
 * enumerate it with foreach. The wrapper holds a native handle and an ownership flag, and Dispose
 * or the finalizer frees the native vector only when that flag is set. After each native call, a
 * pending native error is checked and rethrown as a managed exception. The nested enumerator walks
 * the vector by index and reads Count and the indexer from the native side on every step.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;
using global::System.Collections;
using global::System.Collections.Generic;
using global::App.Gnss;

public class AntennaTypeVector : IEnumerable<AntennaTypeProxy>, IEnumerable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Set when this wrapper must delete the native vector; the parameterless constructor passes
  /// true.
  /// </summary>
  protected bool swigCMemOwn;

  internal AntennaTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(AntennaTypeVector obj) {
    // A null wrapper becomes a zero handle, so native code receives a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~AntennaTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clearing the flag first and zeroing the handle afterwards make later Dispose calls,
          // including the finalizer's, do nothing.
          swigCMemOwn = false;
          NativeBindings.delete_AntennaTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public AntennaTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  global::System.Collections.Generic.IEnumerator<AntennaTypeProxy> global::System.Collections.Generic.IEnumerable<AntennaTypeProxy>.GetEnumerator() {
    return new AntennaTypeVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new AntennaTypeVectorEnumerator(this);
  }

  public AntennaTypeVectorEnumerator GetEnumerator() {
    return new AntennaTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class AntennaTypeVectorEnumerator : global::System.Collections.Generic.IEnumerator<AntennaTypeProxy>, global::System.IDisposable 
    , global::System.Collections.IEnumerator
  {
    private AntennaTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public AntennaTypeVectorEnumerator(AntennaTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public AntennaTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (AntennaTypeProxy)currentObject;
      }
    }

    // IEnumerator
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Count is read again on every step. With three items, successive calls move the index to 0,
      // 1 and 2; the fourth call finds 2+1 < 3 false and leaves the index on 2.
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
    uint ret = NativeBindings.AntennaTypeVector_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public AntennaTypeProxy getitem(int index) {
    // The native result is cast straight to the element type, with no null check and no wrapper
    // object.
    AntennaTypeProxy ret = (AntennaTypeProxy)NativeBindings.AntennaTypeVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public AntennaTypeVector() : this(NativeBindings.new_AntennaTypeVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
