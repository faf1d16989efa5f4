/*
 * Wraps a native vector of calibration results so managed code can read its size, fetch elements
 * by index and enumerate them with foreach. Every read goes through the
 * BrimetoBrasatecCommonPINVOKE calls, and the pending-exception check after each call turns a
 * native failure into a managed throw. The enumerator holds no copy of the data and reads the
 * count and each element from the live vector on every step. Dispose releases the native vector
 * only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;


public class ICalibrationResultVector : System.Collections.Generic.IEnumerable<ICalibrationResultProxy>
    , System.Collections.IEnumerable
 {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native vector on Dispose; the parameterless constructor
  /// sets it, wrappers built from an existing pointer may not.
  /// </summary>
  protected bool swigCMemOwn;

  public ICalibrationResultVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationResultVector obj) {
    // A null wrapper maps to a zero handle, so native calls receive a null pointer instead of
    // failing in managed code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationResultVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete, so a second Dispose, or the finalizer running
          // after an explicit Dispose, never deletes the vector twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationResultVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Suppressed even when the handle was already zero, so the finalizer never runs after any
      // Dispose call.
      GC.SuppressFinalize(this);
    }
  }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.ICalibrationResultVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ICalibrationResultProxy getitem(int index) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationResultVector_getitem(swigCPtr, index);
    // A zero pointer yields null; any other element is wrapped with ownership false, so the proxy
    // is not marked as owning the element.
    ICalibrationResultProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationResultProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ICalibrationResultProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // The native size is unsigned; Count casts it to int for the indexer and enumerator.
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<ICalibrationResultProxy> System.Collections.Generic.IEnumerable<ICalibrationResultProxy>.GetEnumerator() {
    return new ICalibrationResultVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new ICalibrationResultVectorEnumerator(this);
  }

  public ICalibrationResultVectorEnumerator GetEnumerator() {
    return new ICalibrationResultVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class ICalibrationResultVectorEnumerator : System.Collections.Generic.IEnumerator<ICalibrationResultProxy>, 
                                             System.IDisposable, 
                                             System.Collections.IEnumerator
   {
    private ICalibrationResultVector collectionRef;
    private int currentIndex;
    private object currentObject;

    /// <summary>
    /// Starts before the first element; Current is invalid until MoveNext returns true.
    /// </summary>
    public ICalibrationResultVectorEnumerator(ICalibrationResultVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ICalibrationResultProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // Compared against the live Count, so the check reflects the vector's size at the moment
        // Current is read.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (ICalibrationResultProxy)currentObject;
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
      // For a vector of 2, the index goes -1 to 0 to 1, then 2 < 2 fails and enumeration stops; an
      // empty vector fails on the first call.
      bool moveOkay = (currentIndex+1 < size) && (size != 0);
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
    /// Only resets position; the vector itself is not released here.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  /// <summary>
  /// Creates an empty native vector owned by this wrapper.
  /// </summary>
  public ICalibrationResultVector() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationResultVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
