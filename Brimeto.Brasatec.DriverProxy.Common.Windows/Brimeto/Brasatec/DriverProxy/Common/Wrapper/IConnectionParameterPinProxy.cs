/*
 * Wraps a native connection parameter that holds a PIN string. getPin and setPin forward to the
 * native object, and getConnectionParameterType reports its kind. Calls need a live wrapper: after
 * Dispose the stored handle is zero, and native calls then receive a null pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{

	using System;
	using System.Runtime.InteropServices;

public class IConnectionParameterPinProxy : IConnectionParameterProxy {
  private new HandleRef swigCPtr;

  public IConnectionParameterPinProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterPinProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // The native pointer is kept unconverted here, while the base constructor gets the result of
    // the upcast call. Each level therefore talks to native code through the pointer for its own
    // type.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterPinProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterPinProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterPinProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterPinProxy) {
      IConnectionParameterPinProxy p = (IConnectionParameterPinProxy)obj;
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // The hash truncates the 64-bit address to 32 bits, so 0x100000010 becomes 16. Equal addresses
    // still give equal hashes, as Equals requires.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterPinProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getPin() {
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterPinProxy_getPin(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setPin(string pin) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterPinProxy_setPin(swigCPtr, pin);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}
}
