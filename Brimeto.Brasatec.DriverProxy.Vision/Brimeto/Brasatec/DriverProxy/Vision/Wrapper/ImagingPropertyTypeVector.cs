/*
 * Exposes a native vector of ImagingPropertyTypeProxy values as a read-only .NET enumerable. Count
 * and the indexer call the native size and getitem functions on every access, so nothing is cached
 * on the managed side. The nested enumerator walks indices and re-reads Count before each step.
 * The parameterless constructor creates and owns a new native vector, which Dispose then frees.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class ImagingPropertyTypeVector : IEnumerable<ImagingPropertyTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ImagingPropertyTypeVector(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ImagingPropertyTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ImagingPropertyTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ImagingPropertyTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// There is no bounds check here; an out-of-range index goes to native getitem, and any error it
  /// reports is thrown from there.
  /// </summary>
  public ImagingPropertyTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // Each read makes a native size call, so a loop that tests Count costs one native call per
      // check.
      return (int)Size();
    }
  }

  IEnumerator<ImagingPropertyTypeProxy> IEnumerable<ImagingPropertyTypeProxy>.GetEnumerator() {
    return new ImagingPropertyTypeVectorEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new ImagingPropertyTypeVectorEnumerator(this);
  }

  /// <summary>
  /// foreach binds to this public method and gets the concrete enumerator type; the two explicit
  /// versions serve callers that use the interfaces.
  /// </summary>
  public ImagingPropertyTypeVectorEnumerator GetEnumerator() {
    return new ImagingPropertyTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class ImagingPropertyTypeVectorEnumerator : System.Collections.Generic.IEnumerator<ImagingPropertyTypeProxy> {
    private ImagingPropertyTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;

    public ImagingPropertyTypeVectorEnumerator(ImagingPropertyTypeVector collection) {
      collectionRef = collection;
      // -1 means the cursor is before the first element, so Current throws until MoveNext
      // succeeds.
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ImagingPropertyTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // After MoveNext returns false, currentIndex stays on the last element, so this throws
        // only if the vector has shrunk below that index since.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ImagingPropertyTypeProxy)currentObject;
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
      // Count is read again at each step; with size 3, successive calls move to 0, 1 and 2, and
      // the fourth returns false, leaving currentIndex at 2.
      bool moveOkay = (currentIndex+1 < size) && (size > 0);
      if (moveOkay) {
        currentIndex++;
        // The element is fetched once per step and stored, so Current itself makes no native call.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// Only resets the cursor; the underlying vector is not disposed.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }

  public uint Size() {
    uint ret = global::CameraFeatures.NativeMethods.ImagingPropertyTypeVector_size(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public ImagingPropertyTypeProxy getitem(int index) {
    // The native return value is cast straight to ImagingPropertyTypeProxy, and the pending-error
    // check runs after the cast.
    ImagingPropertyTypeProxy ret = (ImagingPropertyTypeProxy)global::CameraFeatures.NativeMethods.ImagingPropertyTypeVector_getitem(swigCPtr, index);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public ImagingPropertyTypeVector() : this(global::CameraFeatures.NativeMethods.new_ImagingPropertyTypeVector(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
