/*
 * Wraps a native vector of WifiParameterTypeProxy items behind a handle and exposes read-only
 * indexed access, a count and enumeration. Each native call passes the stored handle to
 * BrimetoBrasatecCommonPINVOKE and then rethrows any exception the native side left pending. The
 * enumerator calls Count and the indexer on every step, so it reads the live native vector.
 * Dispose frees the native object only when this wrapper owns it, and the finalizer runs the same
 * Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class WifiParameterTypeVector : IEnumerable<WifiParameterTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public WifiParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(WifiParameterTypeVector obj) {
    // A null wrapper maps to a zero handle, so native calls receive a null pointer instead of
    // throwing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~WifiParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the delete, so a second Dispose call cannot free the same
          // native object twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_WifiParameterTypeVector(swigCPtr);
        }
        // After this, later native calls on the wrapper receive a zero handle.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public WifiParameterTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int) size();
    }
  }
  IEnumerator<WifiParameterTypeProxy> IEnumerable<WifiParameterTypeProxy>.GetEnumerator() {
    return new WifiParameterTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new WifiParameterTypeVectorEnumerator(this);
  }

  public WifiParameterTypeVectorEnumerator GetEnumerator() {
    return new WifiParameterTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class WifiParameterTypeVectorEnumerator : IEnumerator<WifiParameterTypeProxy>, System.IDisposable, System.Collections.IEnumerator {
    private WifiParameterTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public WifiParameterTypeVectorEnumerator(WifiParameterTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public WifiParameterTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (WifiParameterTypeProxy)currentObject;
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
      // With Count 2, index -1 advances to 0 and then to 1; at index 1 the test 2 < 2 fails and
      // the index stays put.
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        // The item is fetched once per step and cached, so Current makes no native call.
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
    uint ret = BrimetoBrasatecCommonPINVOKE.WifiParameterTypeVector_size(swigCPtr);
    // A native failure is recorded as pending instead of thrown, so it surfaces here after the
    // call returns.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public WifiParameterTypeProxy getitem(int index) {
    WifiParameterTypeProxy ret = (WifiParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.WifiParameterTypeVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates a new native vector that this wrapper owns and later deletes.
  /// </summary>
  public WifiParameterTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_WifiParameterTypeVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
