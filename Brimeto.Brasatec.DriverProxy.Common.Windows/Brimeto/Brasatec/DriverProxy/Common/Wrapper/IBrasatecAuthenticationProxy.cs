/*
 * Wraps a native authentication object so managed callers can set the PIN and read the PIN and PUK
 * through BrimetoBrasatecCommonPINVOKE. Each call passes the held native pointer and then rethrows
 * any exception the native side left pending. Instances come from the constructor or from
 * getAuthentication, which queries a generic IBrasatecInterfaceProxy and does not take ownership.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IBrasatecAuthenticationProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class gets the pointer converted to its own interface type, while this class keeps
  /// the original one; cMemoryOwn decides whether Dispose deletes the native object.
  /// </summary>
  public IBrasatecAuthenticationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecAuthenticationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecAuthenticationProxy obj) {
    // A null wrapper becomes a zero handle, so the native call gets a null pointer and this method
    // does not throw.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecAuthenticationProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object at most once and only if owned; the handle is zeroed either way, and
  /// then the base releases its own pointer.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecAuthenticationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
    bool equal = false;
    if (obj is IBrasatecAuthenticationProxy) {
      IBrasatecAuthenticationProxy p = (IBrasatecAuthenticationProxy)obj;
      equal = (p != null) && (swigCPtr.Handle == p.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void setAuthenticationPin(string pin) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecAuthenticationProxy_setAuthenticationPin(swigCPtr, pin);
    // This check must come right after the native call, because a native failure is stored as
    // pending and only surfaces here.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual string getAuthenticationPin() {
    string ret = BrimetoBrasatecCommonPINVOKE.IBrasatecAuthenticationProxy_getAuthenticationPin(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getAuthenticationPuk() {
    string ret = BrimetoBrasatecCommonPINVOKE.IBrasatecAuthenticationProxy_getAuthenticationPuk(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecAuthenticationProxy getAuthentication(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecAuthenticationProxy_getAuthentication(IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer means the object does not expose this interface, so null is returned; the new
    // wrapper does not own the native object.
    IBrasatecAuthenticationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecAuthenticationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}
}
