/*
 * Presents a native collection of satellites as a read-only .NET sequence. Count and the indexer
 * go through size and getitem, each a native call followed by the pending-exception check. The
 * nested enumerator walks indices from 0 through the indexer, so every element read produces a new
 * non-owning ISatelliteProxy wrapper; only a vector made by the public constructor owns and
 * deletes its native storage.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;
using App.Gnss;

public class ISatelliteVector : IEnumerable<ISatelliteProxy> , System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ISatelliteVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ISatelliteVector obj) {
    HandleRef ret;
    if (obj != null) {
      ret = obj.swigCPtr;
    }
    else {
      ret = new HandleRef(null, IntPtr.Zero);
    }
    return ret;
  }

  ~ISatelliteVector() {
    Dispose();
  }

  /// <summary>
  /// Same ownership and repeat-call rules as ISatelliteProxy.Dispose.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ISatelliteVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public ISatelliteProxy this[int index] {
    get {
      return getitem(index);
    }
  }

  /// <summary>
  /// The native uint size is cast to int; in an unchecked context a size above int.MaxValue would
  /// come out negative.
  /// </summary>
  public int Count {
    get {
      return (int)size();
    }
  }

  System.Collections.Generic.IEnumerator<ISatelliteProxy>
  System.Collections.Generic.IEnumerable<ISatelliteProxy>.GetEnumerator() {
    return new ISatelliteVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new ISatelliteVectorEnumerator(this);
  }

  public ISatelliteVectorEnumerator GetEnumerator() {
    return new ISatelliteVectorEnumerator(this);
  }

  public sealed class ISatelliteVectorEnumerator :
  System.Collections.Generic.IEnumerator<ISatelliteProxy>,System.Collections.
  IEnumerator {
    private ISatelliteVector collectionRef;
    private int currentIndex;
    /// <summary>
    /// Holds the element fetched by the last successful MoveNext, so reading Current makes no
    /// native call.
    /// </summary>
    private object currentObject;

    public ISatelliteVectorEnumerator(ISatelliteVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// Before the first MoveNext the index is -1 and this throws. After MoveNext returns false the
    /// index stays on the last element: with Count 3, MoveNext succeeds for 0, 1 and 2, then fails,
    /// and Current still returns element 2.
    /// </summary>
    public ISatelliteProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ISatelliteProxy)currentObject;
      }
    }

    object System.Collections.IEnumerator.Current {
      get {
        return Current;
      }
    }

    /// <summary>
    /// Count is read on every step, so a change in native size during enumeration moves the end
    /// point.
    /// </summary>
    public bool MoveNext() {
      int size = collectionRef.Count;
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
    uint ret = NativeBindings.ISatelliteVector_size(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// A zero native pointer becomes null; otherwise the wrapper is created with ownership false, so
  /// disposing it never deletes the element.
  /// </summary>
  public ISatelliteProxy getitem(int index) {
    IntPtr cPtr = NativeBindings.ISatelliteVector_getitem(swigCPtr, index);
    ISatelliteProxy ret = (cPtr == IntPtr.Zero) ? null : new
    ISatelliteProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public ISatelliteVector() : this(
  NativeBindings.new_ISatelliteVector(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }
}
}
