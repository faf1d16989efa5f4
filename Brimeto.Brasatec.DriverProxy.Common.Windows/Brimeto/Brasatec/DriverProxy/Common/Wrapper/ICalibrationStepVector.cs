/*
 * Exposes a native list of calibration steps as a read-only .NET enumerable: Count and the indexer
 * forward to the native size and getitem calls, and each item comes back as a new non-owning
 * ICalibrationStepProxy. Enumeration goes through ICalibrationStepVectorEnumerator, which walks
 * indices from the start and fetches each element through the indexer as it advances. The vector
 * owns its native storage only when built with cMemoryOwn true, as the parameterless constructor
 * does.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

using System.Collections;
using System.Collections.Generic;

public class ICalibrationStepVector : IEnumerable<ICalibrationStepProxy> {
  internal HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ICalibrationStepVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationStepVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStepVector() {
    Dispose();
  }

  public virtual void Dispose() {
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
  }
  }

  /// <summary>
  /// Get-only; each read creates a new wrapper, so two reads of one index give distinct objects
  /// that still compare equal by address.
  /// </summary>
  public ICalibrationStepProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// Narrows the native unsigned size to int.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<ICalibrationStepProxy> IEnumerable<ICalibrationStepProxy>.GetEnumerator() {
    return new ICalibrationStepVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new ICalibrationStepVectorEnumerator(this);
  }

  /// <summary>
  /// foreach on the concrete type binds to this public method and gets the sealed enumerator
  /// directly; the two explicit implementations serve callers holding an interface.
  /// </summary>
  public ICalibrationStepVectorEnumerator GetEnumerator() {
    return new ICalibrationStepVectorEnumerator(this);
  }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ICalibrationStepProxy getitem(int index) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationStepVector_getitem(swigCPtr, index);
    // Null for a zero native pointer, otherwise a non-owning step wrapper.
    ICalibrationStepProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationStepProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Creates a new native vector and owns it, so Dispose or the finalizer deletes it.
  /// </summary>
  public ICalibrationStepVector() : this(BrimetoBrasatecCommonPINVOKE.new_ICalibrationStepVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public sealed class ICalibrationStepVectorEnumerator : System.Collections.Generic.IEnumerator<ICalibrationStepProxy>, System.IDisposable, System.Collections.IEnumerator {
    
    ICalibrationStepVector _collection;
    /// <summary>
    /// -1 means before the first element; MoveNext advances it one step at a time.
    /// </summary>
    int _index;
    /// <summary>
    /// Holds the item fetched by the last successful MoveNext, so reading Current makes no native
    /// call.
    /// </summary>
    object _currentObject;

    
    public ICalibrationStepVectorEnumerator(ICalibrationStepVector collection) {
      _collection = collection;
      _index = -1;
      _currentObject = null;
    }

    public ICalibrationStepProxy Current {
      get {
        // Reading Current before the first MoveNext, or after Reset or Dispose, throws.
        if (_index == -1)
          throw new InvalidOperationException ("Enumeration not started.");
        // MoveNext never moves past Count - 1, so this fires only if the native size drops below
        // the current index after a successful move.
        if (_index > _collection.Count - 1)
          throw new InvalidOperationException ("Enumeration finished.");
        return (ICalibrationStepProxy)_currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = _collection.Count;
      // Count is re-read on every call. Example: with 2 items, calls move _index from -1 to 0 and
      // then 1, returning true; then 1 + 1 < 2 is false, so it returns false and _index stays 1.
      bool moveOkay = (_index + 1 < size);
      if (moveOkay) {
        _index ++;
        _currentObject = _collection[_index];
      }
      return moveOkay;
    }

    /// <summary>
    /// Rewinds to before the first element; the next MoveNext fetches index 0 again.
    /// </summary>
    public void Reset () {
      _index = -1;
      _currentObject = null;
    }

    /// <summary>
    /// Only rewinds the cursor; the collection and its native vector are left untouched.
    /// </summary>
    public void Dispose() {
      _index = -1;
      _currentObject = null;
    }
    
  }

}

}
