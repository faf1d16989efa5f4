/*
 * Gives read-only, indexed and foreach access to a native vector of SubscriptionTypeProxy values.
 * Count, the indexer and the enumerator all end in size or getitem, each a P/Invoke call on the
 * stored handle. Nothing is cached on the .NET side except the enumerator's current item.
 * Ownership decides whether Dispose or the finalizer deletes the native vector; a wrapper made
 * with cMemoryOwn false only borrows it.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class SubscriptionTypeVector : IEnumerable<SubscriptionTypeProxy>, System.Collections.IEnumerable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// cMemoryOwn true hands deletion of cPtr to this wrapper; the HandleRef keeps the wrapper
  /// reachable while the pointer is in a native call.
  /// </summary>
  public SubscriptionTypeVector(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(SubscriptionTypeVector obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~SubscriptionTypeVector() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock keeps two concurrent Dispose calls from both deleting the vector.
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_SubscriptionTypeVector(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

    public SubscriptionTypeProxy this[int index]  {
    get {
      return getitem(index);
    }
  }

   public int Count {
    get {
      return (int)size();
    }
  }

  IEnumerator<SubscriptionTypeProxy> IEnumerable<SubscriptionTypeProxy>.GetEnumerator() {
    return new SubscriptionTypeVectorEnumerator(this);
  }

  System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
    return new SubscriptionTypeVectorEnumerator(this);
  }

  /// <summary>
  /// The public GetEnumerator returns the concrete type, which foreach picks over the explicit
  /// interface versions.
  /// </summary>
  public SubscriptionTypeVectorEnumerator GetEnumerator() {
    return new SubscriptionTypeVectorEnumerator(this);
  }

  // Type-safe enumerator
  public sealed class SubscriptionTypeVectorEnumerator : IEnumerator<SubscriptionTypeProxy>, System.IDisposable, System.Collections.IEnumerator {
    private SubscriptionTypeVector collectionRef;
    private int currentIndex;
    private object currentObject;
    public SubscriptionTypeVectorEnumerator(SubscriptionTypeVector collection) {
      collectionRef = collection;
      Reset();
    }

    public SubscriptionTypeProxy Current {
      get {
        if (currentIndex == -1)
          throw new System.InvalidOperationException("Enumeration not started.");
        // Count is read again here, so if the native vector shrank below the current index,
        // Current throws instead of returning the stale item.
        if (currentIndex > collectionRef.Count - 1)
          throw new System.InvalidOperationException("Enumeration finished.");
        return (SubscriptionTypeProxy)currentObject;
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
      bool moveOkay = (currentIndex+1 < size);
      if (moveOkay) {
        currentIndex++;
        // Each step fetches the item with getitem, so a native error here throws out of MoveNext.
        currentObject = collectionRef[currentIndex];
      }
      return moveOkay;
    }

    public void Reset() {
      currentIndex = -1;
      currentObject = null;
    }

    /// <summary>
    /// Dispose only clears the enumerator's state; the vector it walked stays alive and usable.
    /// </summary>
    public void Dispose() {
        currentIndex = -1;
        currentObject = null;
    }
  }

  public uint size() {
    uint ret = BrimetoBrasatecCommonPINVOKE.SubscriptionTypeVector_size(swigCPtr);
    // If the native call left an exception pending, it is thrown here instead of returning the
    // size.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public SubscriptionTypeProxy getitem(int index) {
    SubscriptionTypeProxy ret = (SubscriptionTypeProxy)BrimetoBrasatecCommonPINVOKE.SubscriptionTypeVector_getitem(swigCPtr, index);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public SubscriptionTypeVector() : this(BrimetoBrasatecCommonPINVOKE.new_SubscriptionTypeVector(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
