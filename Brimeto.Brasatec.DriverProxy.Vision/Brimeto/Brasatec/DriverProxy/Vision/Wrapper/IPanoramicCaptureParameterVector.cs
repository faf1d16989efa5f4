/*
 * Exposes a native vector of panoramic capture parameters as a read-only managed collection. The
 * indexer and Count call getitem and size, which reach the native side on every access and rethrow
 * any pending native error. The nested enumerator walks indices 0 to Count-1 through the indexer,
 * so each step makes two native calls. Dispose deletes the native vector only when this wrapper
 * owns it, as it does after the public constructor.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class IPanoramicCaptureParameterVector : IEnumerable<IPanoramicCaptureParameterProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IPanoramicCaptureParameterVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IPanoramicCaptureParameterVector obj) {
    // A null wrapper yields a zero handle, so native calls receive a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramicCaptureParameterVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // Zeroing the handle under the lock makes a second Dispose, or the finalizer after an
      // explicit one, do nothing.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_IPanoramicCaptureParameterVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public IPanoramicCaptureParameterProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<IPanoramicCaptureParameterProxy> System.Collections.Generic.IEnumerable<IPanoramicCaptureParameterProxy>.GetEnumerator() {
    return new IPanoramicCaptureParameterVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new IPanoramicCaptureParameterVectorEnumerator(this);
  }

  public IPanoramicCaptureParameterVectorEnumerator GetEnumerator() {
    return new IPanoramicCaptureParameterVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class IPanoramicCaptureParameterVectorEnumerator : System.Collections.Generic.IEnumerator<IPanoramicCaptureParameterProxy>
  {
    private IPanoramicCaptureParameterVector collectionRef;
    /// <summary>
    /// -1 means before the first element; Reset and Dispose both return the enumerator to this
    /// state.
    /// </summary>
    private int currentIndex;
    private object currentObject;

    public IPanoramicCaptureParameterVectorEnumerator(IPanoramicCaptureParameterVector collection)
    {
      collectionRef = collection;
      Reset();
    }

    public IPanoramicCaptureParameterProxy Current 
    {
      get 
      {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is read again from the native side, so this check uses the vector's size at the
        // moment Current is read.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (IPanoramicCaptureParameterProxy)currentObject;
      }
    }

    // Type-unsafe IEnumerator.Current
    object System.Collections.IEnumerator.Current 
    {
      get 
      {
        return Current;
      }
    }

    public bool MoveNext() 
    {
      int size = collectionRef.Count;
      // With an empty vector the index starts at -1 and the test -1+1 < 0 fails, so the first call
      // returns false. With three items the calls succeed for indices 0, 1 and 2, and the fourth
      // fails, leaving the index at 2.
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) 
      {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      } 
      return moveOkay;
    }

    public void Reset() 
    {
      currentIndex = -1;
      currentObject = null;
    }

    public void Dispose()
    {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeMethods.IPanoramicCaptureParameterVector_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public IPanoramicCaptureParameterProxy getitem(int index) {
    IntPtr cPtr = NativeMethods.IPanoramicCaptureParameterVector_getitem(swigCPtr, index);
    // Elements are wrapped with the ownership flag set to false, and a null native pointer yields
    // null.
    IPanoramicCaptureParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IPanoramicCaptureParameterProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates a new native vector and takes ownership of it, so Dispose deletes it.
  /// </summary>
  public IPanoramicCaptureParameterVector() : this(NativeMethods.new_IPanoramicCaptureParameterVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
