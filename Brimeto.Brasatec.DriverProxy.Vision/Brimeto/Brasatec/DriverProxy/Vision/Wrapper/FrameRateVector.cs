/*
 * Presents a natively held sequence of frame-rate values as a read-only .NET enumerable. Every
 * read goes through NativeMethods with the stored handle, and after each native call a pending
 * ErrorState is rethrown as a managed exception. Count and the indexer both call native code, so
 * the nested enumerator fetches the size again on every MoveNext and loads each item only when it
 * reaches it. Dispose or the finalizer releases the handle, and the native vector is deleted only
 * when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper;



using System;

using System.Runtime.InteropServices;

using CameraFeatures;


public class FrameRateVector : System.Collections.Generic.IEnumerable<FrameRateProxy>, System.Collections.IEnumerable {
  /// <summary>
  /// Native address of the vector, reset to a zero handle by Dispose; the HandleRef keeps this
  /// wrapper reachable while a native call is using the address.
  /// </summary>
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal FrameRateVector(nint cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(FrameRateVector obj) {
    // A null wrapper maps to a zero handle, so native code receives a null pointer instead of
    // managed code throwing.
    return (obj == null) ? new HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~FrameRateVector() {
    this.Dispose();
  }

  public virtual void Dispose() {
    // Ownership is cleared before the delete call, so a second Dispose, such as the one from the
    // finalizer, finds a zero handle and deletes nothing again.
    lock(this) {
      if(swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_FrameRateVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  public FrameRateProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<FrameRateProxy> System.Collections.Generic.IEnumerable<FrameRateProxy>.GetEnumerator() {
    return new FrameRateVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new FrameRateVectorEnumerator(this);
  }

  public FrameRateVectorEnumerator GetEnumerator() {
    return new FrameRateVectorEnumerator(this);
  }

  public sealed class FrameRateVectorEnumerator : System.Collections.Generic.IEnumerator<FrameRateProxy>, System.IDisposable, System.Collections.IEnumerator 
  {
    private FrameRateVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public FrameRateVectorEnumerator(FrameRateVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public FrameRateProxy Current {
      get {
        if (currentIndex == -1) {
          throw new System.InvalidOperationException("Enumeration not started.");
        }

        else if (currentIndex > collectionRef.Count - 1) {
          throw new System.InvalidOperationException("Enumeration finished.");
        }

        return (FrameRateProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// With Count 3, successive calls move the index to 0, 1 and 2 and return true; the fourth call
    /// returns false and leaves the index on 2.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;

      bool moveOkay = (currentIndex + 1 < size);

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
    uint ret = (uint)NativeMethods.FrameRateVector_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public FrameRateProxy getitem(int index) {
    // The index is passed to native code without a managed range check, so a bad value shows up
    // only through ErrorState; the returned native int is then cast to FrameRateProxy.
    int ret = (int)NativeMethods.FrameRateVector_getitem(swigCPtr, index);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return (FrameRateProxy)ret;
  }

  /// <summary>
  /// The new vector is wrapped as owned before the error check, so a failure still leaves a wrapper
  /// for the finalizer to dispose.
  /// </summary>
  public FrameRateVector() : this(NativeMethods.new_FrameRateVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}
