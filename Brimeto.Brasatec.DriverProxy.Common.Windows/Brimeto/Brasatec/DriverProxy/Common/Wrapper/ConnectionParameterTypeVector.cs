/*
 * Presents a native vector of connection parameter types as an
 * IEnumerable<ConnectionParameterTypeProxy>, reading its size and items on demand. Each read
 * passes the wrapped handle to BrimetoBrasatecCommonPINVOKE, and the item it returns is cast to
 * the enum type. After each native call, a pending native exception is retrieved and thrown. The
 * parameterless constructor creates and owns a new native vector. The pointer constructor adopts
 * an existing one with the ownership the caller states.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class ConnectionParameterTypeVector : IEnumerable<ConnectionParameterTypeProxy> {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ConnectionParameterTypeVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ConnectionParameterTypeVector obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs Dispose if it was never called. Dispose then suppresses any further finalization.
  /// </summary>
  ~ConnectionParameterTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // Deletes only when a handle is set and this wrapper owns it. The flag is cleared first, so
      // repeat calls make no native delete.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ConnectionParameterTypeVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

    public ConnectionParameterTypeProxy this[int index]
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
            return (int)size();
        }
    }

    IEnumerator<ConnectionParameterTypeProxy> IEnumerable<ConnectionParameterTypeProxy>.GetEnumerator() {
        return new ConnectionParameterTypeVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
        return new ConnectionParameterTypeVectorEnumerator(this);
    }

    public ConnectionParameterTypeVectorEnumerator GetEnumerator() {
        return new ConnectionParameterTypeVectorEnumerator(this);
    }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.ConnectionParameterTypeVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ConnectionParameterTypeProxy getitem(int index) {
    // The value from the native call is cast straight to the enum type, with no range check at
    // this level.
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.ConnectionParameterTypeVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

    // Type-safe enumerator
    public sealed class ConnectionParameterTypeVectorEnumerator : IEnumerator<ConnectionParameterTypeProxy> {
      private ConnectionParameterTypeVector collectionRef;
      private int currentIndex;
      private object currentObject;
    public ConnectionParameterTypeVectorEnumerator(ConnectionParameterTypeVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ConnectionParameterTypeProxy Current {
      get {
        // Before the first MoveNext, or after Reset or Dispose, the index is -1, so reading
        // Current throws.
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        // Count is queried again here. With index 2 and a native count that has dropped to 2, this
        // throws.
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ConnectionParameterTypeProxy)currentObject;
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
      /// Only resets the position. The enumerator holds no native resource of its own.
      /// </summary>
      public void Dispose()
      {
          currentIndex = -1;
          currentObject = null;
      }
  }

  /// <summary>
  /// Creates a new native vector and owns it, so Dispose or the finalizer deletes it.
  /// </summary>
  public ConnectionParameterTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_ConnectionParameterTypeVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
