/*
 * Exposes a native vector of frame types as a read-only managed collection with an indexer, Count
 * and a nested enumerator. Each read goes straight to NativeScanner with the stored handle. Any
 * exception the native side records is rethrown right after the call. The enumerator holds a
 * reference to the vector and asks it for Count and items on every step rather than copying the
 * contents.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class FrameTypeVectorScanner : IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy> {
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this proxy must delete the native vector; Dispose clears it before deleting, so
  /// a second call from code or the finalizer deletes nothing.
  /// </summary>
  protected bool swigCMemOwn;

  internal FrameTypeVectorScanner(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(FrameTypeVectorScanner obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FrameTypeVectorScanner() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.DeleteFrameTypeVectorScanner(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// size() returns uint; the cast wraps sizes above int.MaxValue to negative values.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  }

  public uint size() {
    uint ret = global::Metadata.NativeScanner.FrameTypeVectorScannerSize(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy getitem(int index) {
    // The native result is cast directly to FrameTypeProxy, with no wrapper object or ownership
    // flag involved.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy ret = (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy)global::Metadata.NativeScanner.FrameTypeVectorScannerGetItem(swigCPtr, index);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public FrameTypeVectorScanner() : this(global::Metadata.NativeScanner.NewFrameTypeVectorScanner(), true) {
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public FrameTypeVectorScanner.FrameTypeVectorScannerEnumerator GetEnumerator() {
    return new FrameTypeVectorScannerEnumerator(this);
  }

  IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy> IEnumerable<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy>.GetEnumerator() {
    return new FrameTypeVectorScannerEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new FrameTypeVectorScannerEnumerator(this);
  }

  public sealed class FrameTypeVectorScannerEnumerator : System.Collections.IEnumerator, IEnumerator<Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy> {
    private FrameTypeVectorScanner collectionRef;
    private int currentIndex;
    private object currentObject;
    public FrameTypeVectorScannerEnumerator(FrameTypeVectorScanner collection) {
      collectionRef = collection;
      // -1 means before the first element; Current throws until MoveNext has succeeded once.
      currentIndex = -1;
      currentObject = null;
    }

    public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is re-read from native here, so this fires only if the vector has shrunk below
        // currentIndex+1. After MoveNext returns false at the end, the index stays on the last
        // element.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy)currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }
    public bool MoveNext() {
      int size = collectionRef.Count;
      // For a vector of 3, successive calls move to indices 0, 1 and 2 and return true. The fourth
      // sees 3 < 3 as false and returns false without moving. An empty vector returns false at
      // once and leaves the index at -1.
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
    /// Only resets the cursor; the vector itself is not disposed.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
}

}
