/*
 * Wraps a native Wi-Fi SSID parameter so managed code can read and set its SSID string and read
 * its parameter type. Each method passes this wrapper's native pointer to
 * BrimetoBrasatecCommonPINVOKE and rethrows any exception left pending by the native call.
 * Ownership and release follow the same Dispose chain as the other parameter wrappers, with the
 * base class holding the upcast pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IWifiParameterSSIDProxy : IWifiParameterProxy {
  private HandleRef swigCPtr;

  public IWifiParameterSSIDProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IWifiParameterSSIDProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IWifiParameterSSIDProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IWifiParameterSSIDProxy() {
    Dispose();
  }

  /// <summary>
  /// Only an owning wrapper deletes the native object. The flag is cleared first, so a later
  /// Dispose or the finalizer does not delete it twice.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IWifiParameterSSIDProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Compares native addresses, so separate wrappers of one native object are equal.
  /// </summary>
  public override bool Equals(object obj) { 
    bool equal = false;
    if (obj is IWifiParameterSSIDProxy) 
      equal = (swigCPtr.Handle == ((IWifiParameterSSIDProxy)obj).swigCPtr.Handle);

    return equal; 
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public override WifiParameterTypeProxy getParameterType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterSSIDProxy_getParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (WifiParameterTypeProxy)ret;
  }

  public virtual string getSSID() {
    // The check runs before ret is returned, so a native failure is raised instead of the value
    // being handed back.
    string ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterSSIDProxy_getSSID(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setSSID(string ssid) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterSSIDProxy_setSSID(swigCPtr, ssid);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
