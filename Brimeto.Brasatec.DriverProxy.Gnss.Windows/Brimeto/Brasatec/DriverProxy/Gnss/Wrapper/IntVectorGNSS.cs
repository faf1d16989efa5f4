/*
 * Presents a native integer vector as an IEnumerable<int> with a get-only indexer and Count. Each
 * index or Count read goes through size or getitem, which call NativeBindings and rethrow any
 * pending native exception. The nested enumerator walks indices up from -1, re-reading Count on
 * every MoveNext and fetching each item as it moves. The public constructor creates a native
 * vector that this wrapper owns and deletes on Dispose or finalization.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IntVectorGNSS : IEnumerable<int>, IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IntVectorGNSS(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IntVectorGNSS obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IntVectorGNSS() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IntVectorGNSS(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public int this[int index]  {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// size returns uint, and the cast is unchecked in the default context, so a size above
  /// int.MaxValue would turn negative.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<int> IEnumerable<int>.GetEnumerator() {
    return new IntVectorGNSSEnumerator(this);
  }

  IEnumerator IEnumerable.GetEnumerator() {
    return new IntVectorGNSSEnumerator(this);
  }

  /// <summary>
  /// Returning the concrete enumerator type lets foreach use it directly, without going through the
  /// interfaces.
  /// </summary>
  public IntVectorGNSSEnumerator GetEnumerator() {
    return new IntVectorGNSSEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class IntVectorGNSSEnumerator : IEnumerator<int>
  , System.Collections.IEnumerator
   {
    private IntVectorGNSS collectionRef;
    private int currentIndex;
    /// <summary>
    /// Boxed copy of the item fetched by the last successful MoveNext.
    /// </summary>
    private object currentObject;

    public IntVectorGNSSEnumerator(IntVectorGNSS collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    public int Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // After MoveNext returns false the index stays on the last element, so this check fires
        // only when Count has dropped below currentIndex + 1 since the last move. Example: with
        // three items at index 2, if the vector shrinks to two, Current throws.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (int)currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    public bool MoveNext() {
      int size = collectionRef.Count;
      // Count is read on every call. With Count 3, moves succeed to indices 0, 1 and 2, and the
      // fourth call returns false without moving.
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
    /// Only resets the position; the enumerator never disposes the vector it reads.
    /// </summary>
    public void Dispose() {
      currentIndex = -1;
      currentObject = null;
    }
  }
  public uint size() {
    uint ret = NativeBindings.IntVectorGNSS_size(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The index is not range-checked here; any error the native call records is rethrown below.
  /// </summary>
  public int getitem(int index) {
    int ret = NativeBindings.IntVectorGNSS_getitem(swigCPtr, index);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Chains to the internal constructor with ownership true, then checks for an exception left by
  /// the native allocation.
  /// </summary>
  public IntVectorGNSS() : this(NativeBindings.new_IntVectorGNSS__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
