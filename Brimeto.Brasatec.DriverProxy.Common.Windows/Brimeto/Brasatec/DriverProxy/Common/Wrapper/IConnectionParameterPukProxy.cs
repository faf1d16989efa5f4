/*
 * Wraps a native connection parameter holding a PUK string, forwarding getPuk and setPuk to the
 * native object and reporting its connection type. The wrapper deletes the native object on
 * Dispose or finalization only when it was created with cMemoryOwn true.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{

	using System;
	using System.Runtime.InteropServices;

public class IConnectionParameterPukProxy : IConnectionParameterProxy {
  private new HandleRef swigCPtr;

  public IConnectionParameterPukProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterPukProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterPukProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterPukProxy() {
    Dispose();
  }

  public override void Dispose() {
    // Locking on the wrapper keeps two concurrent Dispose calls from both passing the ownership
    // check and deleting twice.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterPukProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterPukProxy) {
      IConnectionParameterPukProxy p = (IConnectionParameterPukProxy)obj;
      // Two wrappers that have both been disposed compare equal, because each then holds a zero
      // address.
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterPukProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getPuk() {
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterPukProxy_getPuk(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The pending-exception check must run before the string is returned, so a native failure
    // throws instead of yielding a value.
    return ret;
  }

  public virtual void setPuk(string puk) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterPukProxy_setPuk(swigCPtr, puk);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}
}
