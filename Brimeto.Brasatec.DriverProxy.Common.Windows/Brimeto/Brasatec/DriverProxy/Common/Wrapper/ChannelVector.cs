/*
 * Wraps a native vector of channel values as a read-only .NET sequence of ChannelProxy. Every read
 * passes the stored native handle to BrimetoBrasatecCommonPINVOKE. After each call, any exception
 * the native side left pending is rethrown. The nested enumerator starts at index -1 and fetches
 * each item through the indexer, which calls getitem. Whether Dispose frees the native vector
 * depends on the ownership flag set at construction.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Collections.Generic;

public class ChannelVector : IEnumerable<ChannelProxy> {
  /// <summary>
  /// The native pointer is paired with this object as owner, so the wrapper stays reachable until
  /// any native call that receives it returns.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native vector. It is cleared before the delete, so a
  /// second Dispose or the finalizer won't delete it again.
  /// </summary>
  protected bool swigCMemOwn;

  public ChannelVector(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ChannelVector obj) {
    // A null wrapper maps to a zero handle, so callers can pass null through to native code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ChannelVector() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ChannelVector(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

    public ChannelProxy this[int index]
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

    IEnumerator<ChannelProxy> IEnumerable<ChannelProxy>.GetEnumerator() {
        return new ChannelVectorEnumerator(this);
    }

    IEnumerator IEnumerable.GetEnumerator() {
        return new ChannelVectorEnumerator(this);
    }

    /// <summary>
    /// This public overload returns the concrete enumerator type, which foreach binds to directly.
    /// The two explicit interface versions hand out the same kind of enumerator to interface
    /// callers.
    /// </summary>
    public ChannelVectorEnumerator GetEnumerator() {
        return new ChannelVectorEnumerator(this);
    }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.ChannelVector_size(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ChannelProxy getitem(int index) {
    ChannelProxy ret = (ChannelProxy)BrimetoBrasatecCommonPINVOKE.ChannelVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

    // Type-safe enumerator
    public sealed class ChannelVectorEnumerator : IEnumerator<ChannelProxy> {
      private ChannelVector collectionRef;
      private int currentIndex;
      private object currentObject;
    public ChannelVectorEnumerator(ChannelVector collection) {
      collectionRef = collection;
      currentIndex = -1;
      currentObject = null;
    }

    // Type-safe iterator Current
    public ChannelProxy Current {
      get {
        if (currentIndex == -1)
          throw new InvalidOperationException("Enumeration not started.");
        if (currentIndex > collectionRef.Count - 1)
          throw new InvalidOperationException("Enumeration finished.");
        return (ChannelProxy)currentObject;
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
      // Count is read again on every step, so the walk follows the native size at that moment. On
      // an empty vector the test is 0 < 0, so MoveNext returns false and the index stays at -1.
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

      public void Dispose()
      {
          currentIndex = -1;
          currentObject = null;
      }
  }

  public ChannelVector() : this(BrimetoBrasatecCommonPINVOKE.new_ChannelVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
