/*
 * Wraps a native subscription so managed code can read its type, start, end and option string. It
 * is a root wrapper with its own protected swigCMemOwn flag, which decides whether Dispose deletes
 * the native object. Each getter makes one native call and rethrows any exception left pending
 * there.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ISubscriptionProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ISubscriptionProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISubscriptionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISubscriptionProxy() {
    Dispose();
  }

  /// <summary>
  /// A second call, including the finalizer's after an explicit Dispose, finds a zero handle and
  /// skips the delete, while SuppressFinalize still runs each time.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ISubscriptionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is ISubscriptionProxy) && ((ISubscriptionProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual SubscriptionTypeProxy getSubscriptionType() {
    // The native integer is cast to SubscriptionTypeProxy without a range check, so an unknown
    // value comes back as an unnamed enum value.
    SubscriptionTypeProxy ret = (SubscriptionTypeProxy)BrimetoBrasatecCommonPINVOKE.ISubscriptionProxy_getSubscriptionType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual long getStart() {
    long ret = BrimetoBrasatecCommonPINVOKE.ISubscriptionProxy_getStart(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual long getEnd() {
    long ret = BrimetoBrasatecCommonPINVOKE.ISubscriptionProxy_getEnd(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getOption() {
    string ret = BrimetoBrasatecCommonPINVOKE.ISubscriptionProxy_getOption(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}
}
