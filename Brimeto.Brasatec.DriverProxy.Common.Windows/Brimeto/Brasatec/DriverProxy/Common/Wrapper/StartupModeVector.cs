/*
 * Wraps a native vector of StartupModeProxy values so .NET code can read it by index and with
 * foreach. Count and the indexer each call into native code on the stored handle. The enumerator
 * fetches one item per MoveNext by index rather than copying the vector. Dispose frees the native
 * vector only when this wrapper owns it, and the finalizer does the same if Dispose was never
 * called.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class StartupModeVector : IEnumerable<StartupModeProxy>, System.Collections.IEnumerable {
  /// <summary>
  /// Pairing the pointer with this wrapper in a HandleRef keeps the wrapper from being collected
  /// while a native call is still using the pointer, so its finalizer cannot free the vector during
  /// that call.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native vector; false for a borrowed pointer.
  /// </summary>
  protected bool swigCMemOwn;

  public StartupModeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(StartupModeVector obj) {
    // A null wrapper is passed to native code as a null pointer.
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~StartupModeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The flag is cleared before delete and the handle is zeroed afterwards, so a second Dispose
      // or a later finalizer run does nothing.
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_StartupModeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

    public StartupModeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

   public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<StartupModeProxy> IEnumerable<StartupModeProxy>.GetEnumerator() {
    return new StartupModeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new StartupModeVectorEnumerator(this);
  }

  public StartupModeVectorEnumerator GetEnumerator() {
    return new StartupModeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class StartupModeVectorEnumerator : IEnumerator<StartupModeProxy>, System.IDisposable, System.Collections.IEnumerator {
    private StartupModeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    public StartupModeVectorEnumerator(StartupModeVector collection) {
      collectionRef = collection;
      Reset();
    }

    public StartupModeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (StartupModeProxy)currentObject;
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
      // Size is re-read on each step; with two items the index goes -1, 0, 1 and the third call
      // returns false.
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
    uint ret = BrimetoBrasatecCommonPINVOKE.StartupModeVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public StartupModeProxy getitem(int index) {
    StartupModeProxy ret = (StartupModeProxy)BrimetoBrasatecCommonPINVOKE.StartupModeVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates an empty native vector owned by this wrapper.
  /// </summary>
  public StartupModeVector() : this(BrimetoBrasatecCommonPINVOKE.new_StartupModeVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
