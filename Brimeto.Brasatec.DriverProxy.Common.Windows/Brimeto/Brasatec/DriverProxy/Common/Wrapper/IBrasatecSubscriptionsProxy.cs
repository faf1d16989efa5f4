/*
 * Wraps a native subscriptions interface for managed code. Callers can list the supported
 * subscription types, test whether one type is present, and fetch it through
 * BrimetoBrasatecCommonPINVOKE. A caller gets an instance from getBrasatecSubscriptions by passing
 * a general IBrasatecInterfaceProxy. The result is null on a zero pointer and is not owned. By
 * contrast, getSubscription returns a wrapper that does own its native object. After each native
 * call, the code rethrows any exception recorded in SWIGPendingException.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;

public class IBrasatecSubscriptionsProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecSubscriptionsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecSubscriptionsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // Keeps the pointer before the upcast, apart from the base class's copy.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecSubscriptionsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecSubscriptionsProxy() {
    Dispose();
  }

  /// <summary>
  /// swigCMemOwn is cleared before the native delete and the handle is zeroed afterwards, so a
  /// later call, such as from the finalizer, deletes nothing.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecSubscriptionsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
     IBrasatecSubscriptionsProxy p = obj as IBrasatecSubscriptionsProxy;
     if (p == null)
       return false;
     // Equality is by native address alone.
     return this.swigCPtr.Handle.ToInt64() == ((IBrasatecSubscriptionsProxy) obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
      return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual SubscriptionTypeVector listSupportedSubscriptionTypes() {
    // The vector wrapper owns its native list and frees it on Dispose.
    SubscriptionTypeVector ret = new SubscriptionTypeVector(BrimetoBrasatecCommonPINVOKE.IBrasatecSubscriptionsProxy_listSupportedSubscriptionTypes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool hasSubscription(SubscriptionTypeProxy subscriptionType) {
    // The subscription type is passed as its underlying int.
    bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecSubscriptionsProxy_hasSubscription(swigCPtr, (int)subscriptionType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ISubscriptionProxy getSubscription(SubscriptionTypeProxy subscriptionType) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecSubscriptionsProxy_getSubscription(swigCPtr, (int)subscriptionType);
    // Unlike the other lookups here, the wrapper owns the subscription (true), so disposing or
    // finalizing it deletes the native object. It is null when no subscription of that type
    // exists.
    ISubscriptionProxy ret = (cPtr == IntPtr.Zero) ? null : new ISubscriptionProxy(cPtr, true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecSubscriptionsProxy getBrasatecSubscriptions(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecSubscriptionsProxy_getBrasatecSubscriptions(IBrasatecInterfaceProxy.getCPtr(iObj));
    // Non-owning wrapper, or null when the interface is absent.
    IBrasatecSubscriptionsProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecSubscriptionsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
