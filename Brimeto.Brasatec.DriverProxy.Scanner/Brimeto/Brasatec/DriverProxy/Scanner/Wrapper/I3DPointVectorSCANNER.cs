/*
 * Exposes a native vector of 3D point handles as a read-only managed collection with an indexer,
 * Count and a nested enumerator. Every access calls NativeScanner with the stored handle and
 * rethrows any exception the native side left pending. Items come back as fresh I3DPointProxy
 * wrappers that are not given ownership of their native points. The vector proxy, in contrast,
 * owns a vector it created itself.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class I3DPointVectorSCANNER : IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy> {
  private HandleRef swigCPtr;
  /// <summary>
  /// Cleared before the native delete so repeated Dispose calls, explicit or from the finalizer,
  /// delete the vector only once.
  /// </summary>
  protected bool swigCMemOwn;

  internal I3DPointVectorSCANNER(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(I3DPointVectorSCANNER obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~I3DPointVectorSCANNER() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.DeleteI3DPointVectorScanner(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  public uint size() {
    uint ret = global::Metadata.NativeScanner.I3DPointVectorScannerSize(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy getitem(int index) {
    IntPtr cPtr = global::Metadata.NativeScanner.I3DPointVectorScannerGetItem(swigCPtr, index);
    // A zero pointer becomes null. Otherwise a new wrapper is made on each call with ownership
    // false, so reading the same index twice yields two distinct proxy objects over one native
    // point.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy(cPtr, false);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Creates a new native vector through NativeScanner and owns it.
  /// </summary>
  public I3DPointVectorSCANNER() : this(global::Metadata.NativeScanner.NewI3DPointVectorScanner(), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public I3DPointVectorSCANNER.I3DPointVectorSCANNEREnumerator GetEnumerator() {
    return new I3DPointVectorSCANNEREnumerator(this);
  }

  IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy> IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy>.GetEnumerator() {
    return new I3DPointVectorSCANNEREnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new I3DPointVectorSCANNEREnumerator(this);
  }

  public sealed class I3DPointVectorSCANNEREnumerator : System.Collections.IEnumerator, IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy> {
    private I3DPointVectorSCANNER collectionRef;
    private int currentIndex;
    private object currentObject;
    public I3DPointVectorSCANNEREnumerator(I3DPointVectorSCANNER collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is read again from native, so this throws only if the vector shrank. Once MoveNext
        // has returned false at the end, Current still yields the last item.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.I3DPointProxy)currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }
    public bool MoveNext() {
      int size = collectionRef.Count;
      // With Count 2, MoveNext visits indices 0 and 1 and returns false on the third call. Count
      // is fetched from native on every call, and because items may be null, Current can return
      // null.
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
    /// Resets the cursor only; it does not dispose the vector or any item proxies.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
}

}
