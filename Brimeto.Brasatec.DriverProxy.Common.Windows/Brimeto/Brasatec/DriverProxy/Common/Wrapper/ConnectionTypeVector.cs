/*
 * Exposes a native vector of connection type values to .NET code as an
 * IEnumerable<ConnectionTypeProxy>. The wrapper keeps only a native handle and an ownership flag.
 * Count and the indexer forward to size and getitem, which call BrimetoBrasatecCommonPINVOKE and
 * rethrow any pending native exception. Each successful enumeration step makes two native calls,
 * one for the size and one for the item.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class ConnectionTypeVector : IEnumerable<ConnectionTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Adopts an existing native vector. With true, Dispose or the finalizer deletes it; with false,
  /// the native object is left alone.
  /// </summary>
  public ConnectionTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ConnectionTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ConnectionTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock stops a Dispose from user code and one from the finalizer from overlapping, so the
    // native delete happens at most once.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ConnectionTypeVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

    public ConnectionTypeProxy this[int index]
    {
        get
        {
            return getitem(index);
        }
    }

    public int Count
    {
        get
        {
            // The native size is unsigned and is cast to int for the .NET Count.
            return (int)size();
        }
    }

    IEnumerator<ConnectionTypeProxy> IEnumerable<ConnectionTypeProxy>.GetEnumerator() {
        return new ConnectionTypeVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
        return new ConnectionTypeVectorEnumerator(this);
    }

    public ConnectionTypeVectorEnumerator GetEnumerator() {
        return new ConnectionTypeVectorEnumerator(this);
    }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.ConnectionTypeVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ConnectionTypeProxy getitem(int index) {
    ConnectionTypeProxy ret = (ConnectionTypeProxy)BrimetoBrasatecCommonPINVOKE.ConnectionTypeVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

    // Type-safe enumerator
    public sealed class ConnectionTypeVectorEnumerator : IEnumerator<ConnectionTypeProxy> {
      private ConnectionTypeVector collectionRef;
      private int currentIndex;
      private object currentObject;
    public ConnectionTypeVectorEnumerator(ConnectionTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ConnectionTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ConnectionTypeProxy)currentObject;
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
      // Example: with Count 3 the index runs 0, 1, 2. At index 2 the test is 3 < 3, so MoveNext
      // returns false and leaves the index and the cached item on the last element.
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    /// <summary>
    /// Returns to the state before the first MoveNext, so the next MoveNext fetches index 0 from
    /// native code again.
    /// </summary>
    public void Reset() {
      currentIndex = -1;
    currentObject = null;
    }

      public void Dispose()
      {
          currentIndex = -1;
          currentObject = null;
      }
  }

  /// <summary>
  /// Creates a new native vector owned by this wrapper. The pending-exception check runs only after
  /// the chained constructor has stored the handle.
  /// </summary>
  public ConnectionTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_ConnectionTypeVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
