/*
 * Wraps a native diagnostic-settings connection parameter. It exposes the connection type and a
 * set call that passes a parameter name and value as strings to the native object. The constructor
 * gives the base an upcast pointer and keeps its own. Dispose frees the native object only when it
 * is owned, then disposes the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{

	using System;
	using System.Runtime.InteropServices;

public class IConnectionParameterDiagnosticSettingsProxy : IConnectionParameterProxy {
  private new HandleRef swigCPtr;

  public IConnectionParameterDiagnosticSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterDiagnosticSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterDiagnosticSettingsProxy obj) {
    // A null wrapper yields a zero handle, so native calls receive a null pointer instead of this
    // method throwing.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterDiagnosticSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterDiagnosticSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Finalization is suppressed even when the handle was already zero. base.Dispose then runs
      // for the base's own pointer.
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterDiagnosticSettingsProxy) {
      IConnectionParameterDiagnosticSettingsProxy p = (IConnectionParameterDiagnosticSettingsProxy)obj;
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterDiagnosticSettingsProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void set(string parameter, string value) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterDiagnosticSettingsProxy_set(swigCPtr, parameter, value);
    // The pending-exception check follows every native call. Without it, an error the native side
    // records would not surface here.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}
}
