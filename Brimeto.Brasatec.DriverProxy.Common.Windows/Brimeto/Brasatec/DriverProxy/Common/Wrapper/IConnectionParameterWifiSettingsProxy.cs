/*
 * Wraps a native Wi-Fi connection-parameter object by holding its pointer and forwarding reads and
 * writes of the IPv4 address and TCP/IP port to native calls in BrimetoBrasatecCommonPINVOKE. The
 * constructor hands the base class an upcast pointer but keeps the original pointer for this
 * class's own calls. After each native call, an exception that the interop layer has recorded as
 * pending is rethrown on the managed side. Dispose deletes the native object only when this
 * wrapper owns it, and then always chains to the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IConnectionParameterWifiSettingsProxy : IConnectionParameterExternalSettingsProxy {
  private HandleRef swigCPtr;
  /// <summary>
  /// The base receives the pointer converted by the upcast call, while swigCPtr keeps the
  /// unconverted one; cMemoryOwn decides whether Dispose deletes the native object.
  /// </summary>
  public IConnectionParameterWifiSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterWifiSettingsProxy obj) {
    // A null wrapper maps to a zero handle, so null can be passed through to native code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterWifiSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock makes a user Dispose and a finalizer Dispose run one after another, and the
    // zero-handle check makes a repeat call skip the delete.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete, so the native object is deleted at most once
          // for this class.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterWifiSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool returnValue = false;
    // Equality compares only native addresses, so two wrappers around the same native object are
    // equal.
    if (!((obj as IConnectionParameterWifiSettingsProxy) == null))
      returnValue = (((IConnectionParameterWifiSettingsProxy)obj).swigCPtr.Handle.ToInt64()).Equals(swigCPtr.Handle.ToInt64());
    return returnValue;
  }

  public override int GetHashCode() {
    // The hash is the native address truncated to 32 bits, which stays consistent with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_getConnectionParameterType(swigCPtr);
    // A native failure surfaces here as a managed exception instead of returning the raw int.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (ConnectionParameterTypeProxy)ret;
  }

  public virtual string getIPV4Address() {
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_getIPV4Address(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getTCPIPPort() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_getTCPIPPort(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setIPV4Address(string ipAddress) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_setIPV4Address(swigCPtr, ipAddress);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setTCPIPPort(int port) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterWifiSettingsProxy_setTCPIPPort(swigCPtr, port);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }
}
}
