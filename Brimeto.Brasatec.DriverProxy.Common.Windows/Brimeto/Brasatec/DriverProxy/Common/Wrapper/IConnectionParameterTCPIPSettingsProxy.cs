/*
 * Wraps a native TCP/IP connection-settings object in a managed class. Each getter or setter
 * passes the held native handle to a BrimetoBrasatecCommonPINVOKE entry point, then rethrows any
 * exception the native call left pending. The base class gets its own upcast view of the same
 * object, and Dispose releases the object before handing off to the base.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class IConnectionParameterTCPIPSettingsProxy : IConnectionParameterExternalSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer, while this class keeps the original pointer for its
  /// TCP/IP-specific calls.
  /// </summary>
  public IConnectionParameterTCPIPSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterTCPIPSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterTCPIPSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // A zeroed handle marks a released wrapper, so a second Dispose, such as the finalizer's,
      // skips the native delete.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clearing the ownership flag first means the native object is deleted at most once.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterTCPIPSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool returnValue;
    if (obj == null || !(obj is IConnectionParameterTCPIPSettingsProxy))
      return false;
    // Equality is by native address, so two managed wrappers around one pointer compare equal.
    returnValue = (((IConnectionParameterTCPIPSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return returnValue;
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to int, so distinct pointers can collide, but equal pointers
    // still hash alike.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_getConnectionParameterType(swigCPtr);
    // Native errors are recorded rather than thrown across the boundary, and this check raises
    // them as managed exceptions.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (ConnectionParameterTypeProxy)ret;
  }

  public virtual string getIPV4Address() {
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_getIPV4Address(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual int getTCPIPPort() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_getTCPIPPort(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setIPV4Address(string ipAddress) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_setIPV4Address(swigCPtr, ipAddress);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void setTCPIPPort(int port) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterTCPIPSettingsProxy_setTCPIPPort(swigCPtr, port);
    // Unlike the getters, the setters return nothing, so the pending check is their only error
    // signal.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
