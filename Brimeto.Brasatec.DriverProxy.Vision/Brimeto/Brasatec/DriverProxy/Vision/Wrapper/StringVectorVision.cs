/*
 * Exposes a native vector of strings as a read-only, enumerable list of managed strings. Size and
 * items are read through native calls on every access rather than cached. The nested enumerator
 * advances through the indexer, so it tracks the native contents live. Dispose and the finalizer
 * release the native vector only when this wrapper owns it, and any pending ErrorState is thrown
 * after each native call.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using CameraFeatures;

public class StringVectorVision : IEnumerable<string>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal StringVectorVision(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(StringVectorVision obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~StringVectorVision() {
    Dispose();
  }

  /// <summary>
  /// The owned flag is reset before the delete, and the handle is replaced with zero afterwards, so
  /// later calls skip the delete.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_StringVectorVision(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public string this[int index]  {
    get {
      return getitem(index);
    }
  }

  public int Count {
    get {
      // Each read calls native size, and the uint result is cast to int unchecked.
      return (int)size();
    }
  }

  IEnumerator<string> IEnumerable<string>.GetEnumerator() {
    return new StringVectorVisionEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new StringVectorVisionEnumerator(this);
  }

  /// <summary>
  /// foreach picks this public method, which returns the concrete enumerator type.
  /// </summary>
  public StringVectorVisionEnumerator GetEnumerator() {
    return new StringVectorVisionEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class StringVectorVisionEnumerator : IEnumerator<string>, IDisposable, System.Collections.IEnumerator {
    private StringVectorVision collectionRef;
    /// <summary>
    /// Starts at -1. After the last successful move it stays on the final index rather than moving
    /// past it.
    /// </summary>
    private int currentIndex;
    private object currentObject;

    public StringVectorVisionEnumerator(StringVectorVision collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public string Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // A normal end leaves the index on the last element, so this throws only if the vector
        // shrank after that element was read.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (string)currentObject;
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
      // For 2 strings the calls return true, true, false, leaving currentIndex at 1. For an empty
      // vector the first call returns false.
      bool moveOkay = (currentIndex+1 < size) && (size != 0);
      if (moveOkay) {
        currentIndex++;
        // Caches the string so that Current does not fetch it again.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// Resets the position the same way Reset does and leaves the collection undisposed.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint size() {
    uint ret = NativeMethods.StringVectorVision_size(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public string getitem(int index) {
    // The index is passed unchecked to native code, and a native error surfaces as the exception
    // thrown below.
    string ret = NativeMethods.StringVectorVision_getitem(swigCPtr, index);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Allocates a new native string vector owned by this wrapper.
  /// </summary>
  public StringVectorVision() : this(NativeMethods.new_StringVectorVision(), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
