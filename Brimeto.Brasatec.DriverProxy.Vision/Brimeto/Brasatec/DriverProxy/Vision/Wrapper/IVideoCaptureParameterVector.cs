/*
 * Presents a native vector of video capture parameters as a read-only enumerable. Count and the
 * indexer forward to size and getitem, and each of those queries the native vector and throws if a
 * native error is pending. The nested enumerator advances an index through the indexer and checks
 * the live native count on each move. Whether Dispose frees the native vector depends on the
 * ownership flag given at construction; the public constructor sets it to true.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class IVideoCaptureParameterVector : IEnumerable<IVideoCaptureParameterProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IVideoCaptureParameterVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IVideoCaptureParameterVector obj) {
    // Mapping null to a zero handle lets a missing vector reach native code as a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IVideoCaptureParameterVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Ownership is cleared before the delete, so a second pass cannot free the same native
        // vector again.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_IVideoCaptureParameterVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public IVideoCaptureParameterProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<IVideoCaptureParameterProxy> System.Collections.Generic.IEnumerable<IVideoCaptureParameterProxy>.GetEnumerator() {
    return new IVideoCaptureParameterVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new IVideoCaptureParameterVectorEnumerator(this);
  }

  public IVideoCaptureParameterVectorEnumerator GetEnumerator() {
    return new IVideoCaptureParameterVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class IVideoCaptureParameterVectorEnumerator : System.Collections.Generic.IEnumerator<IVideoCaptureParameterProxy>
  {
    private IVideoCaptureParameterVector collectionRef;
    /// <summary>
    /// Starts at -1, before the first element, and is reset to -1 by Reset and Dispose.
    /// </summary>
    private int currentIndex;
    private object currentObject;

    public IVideoCaptureParameterVectorEnumerator(IVideoCaptureParameterVector collection)
    {
      collectionRef = collection;
      Reset();
    }

    public IVideoCaptureParameterProxy Current 
    {
      get 
      {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // The bound comes from a fresh native size query, not from a value cached when enumeration
        // began.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (IVideoCaptureParameterProxy)currentObject;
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
      // For two items, the calls move the index to 0 and then 1, and the third call returns false
      // because 1+1 < 2 fails.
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
    uint ret = NativeMethods.IVideoCaptureParameterVector_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public IVideoCaptureParameterProxy getitem(int index) {
    IntPtr cPtr = NativeMethods.IVideoCaptureParameterVector_getitem(swigCPtr, index);
    // The element wrapper does not own its native object, so disposing it never deletes the
    // element from the vector. A null pointer gives null.
    IVideoCaptureParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IVideoCaptureParameterProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Allocates an empty native vector owned by this wrapper, and throws if the allocation reported
  /// a native error.
  /// </summary>
  public IVideoCaptureParameterVector() : this(NativeMethods.new_IVideoCaptureParameterVector(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
