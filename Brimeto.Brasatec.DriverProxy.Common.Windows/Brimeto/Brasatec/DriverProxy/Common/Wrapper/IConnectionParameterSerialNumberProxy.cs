namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IConnectionParameterSerialNumberProxy : IConnectionParameterProxy {
  private HandleRef swigCPtr;

  public IConnectionParameterSerialNumberProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterSerialNumberProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterSerialNumberProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterSerialNumberProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Only the most derived wrapper deletes, because it clears the shared flag first; the base
        // Dispose then only zeroes its own handle.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterSerialNumberProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterSerialNumberProxy)
      equal = ((IConnectionParameterSerialNumberProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }


  /// <summary>
  /// Overrides the base so the type is read through this class's own native entry point and
  /// pointer.
  /// </summary>
  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterSerialNumberProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getSerialNumber() {
    // The native string comes back as a managed string. If a native error is pending, the value is
    // discarded and the error is thrown.
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterSerialNumberProxy_getSerialNumber(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
  public virtual void setSerialNumber(string serialNumber) {
    // The string goes to the native setter without a managed null or format check; a native
    // failure surfaces through the pending-exception test below.
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterSerialNumberProxy_setSerialNumber(swigCPtr, serialNumber);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
