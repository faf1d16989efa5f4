/*
 * Exposes a native vector of position rates as a read-only .NET enumerable of PositionRateProxy.
 * Ownership of the native memory is decided at construction: the public constructor owns it, and
 * internal callers choose. Dispose deletes owned memory once, then zeroes the handle, and the
 * finalizer runs the same path. Every native call is followed by a check of
 * NativeBindings.PendingException, which turns a recorded native failure into a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class PositioningRateVector : global::System.Collections.Generic.IEnumerable<PositionRateProxy>, global::System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Decides whether Dispose deletes the native vector or only forgets the pointer.
  /// </summary>
  protected bool swigCMemOwn;

  internal PositioningRateVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(PositioningRateVector obj) {
    // A null argument becomes a zero handle, so native code receives a null pointer instead of the
    // call failing on the managed side.
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~PositioningRateVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete, so later Dispose calls cannot delete the vector
          // again.
          swigCMemOwn = false;
          NativeBindings.delete_PositioningRateVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public PositionRateProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public sealed class PositioningRateVectorEnumerator : global::System.Collections.Generic.IEnumerator<PositionRateProxy>, global::System.IDisposable, global::System.Collections.IEnumerator {
    private PositioningRateVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public PositioningRateVectorEnumerator(PositioningRateVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public PositionRateProxy Current {
      get {
        if (currentIndex == -1) throw new global::System.InvalidOperationException("Enumeration not started.");
        // This throws only if Count has dropped to the current index or below since MoveNext.
        // After MoveNext returns false, the index still points at the last element, so Current
        // keeps returning that element.
        if (currentIndex > collectionRef.Count - 1) throw new global::System.InvalidOperationException("Enumeration finished.");
        return (PositionRateProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object global::System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      // Each step re-reads the size from native code. An empty vector therefore returns false at
      // once and leaves the index at -1.
      int size = collectionRef.Count;
      bool hasNext = currentIndex + 1 < size;
      if (hasNext) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return hasNext;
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

  global::System.Collections.Generic.IEnumerator<PositionRateProxy> global::System.Collections.Generic.IEnumerable<PositionRateProxy>.GetEnumerator() {
    return new PositioningRateVectorEnumerator(this);
  }

  global::System.Collections.IEnumerator global::System.Collections.IEnumerable.GetEnumerator() {
    return new PositioningRateVectorEnumerator(this);
  }

  public PositioningRateVectorEnumerator GetEnumerator() {
    return new PositioningRateVectorEnumerator(this);
  }

  // Type-safe enumerable
  public int Count {
    get {
      // Converts the unsigned native size to int for the .NET collection pattern. Each read of
      // Count is a native call.
      return (int)size();
    }
  }

  public uint size() {
    uint ret = NativeBindings.PositioningRateVector_size(swigCPtr);
    // A native failure is recorded in PendingException, and checking right after the call turns it
    // into a managed exception here.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public PositionRateProxy getitem(int index) {
    var ret = (PositionRateProxy)NativeBindings.PositioningRateVector_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The chained constructor has already wrapped the new native vector with ownership before this
  /// pending-exception check runs.
  /// </summary>
  public PositioningRateVector() : this(NativeBindings.new_PositioningRateVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
