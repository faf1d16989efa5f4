/*
 * Wraps a native Wi-Fi configuration object so managed code can list and query the supported Wi-Fi
 * parameter types, create parameters, and read or write settings. Each instance keeps the native
 * address in swigCPtr, while the base IBrasatecInterfaceProxy keeps the upcast address. The
 * inherited ownership flag decides whether Dispose deletes the native object. Every method calls
 * into BrimetoBrasatecCommonPINVOKE and then rethrows any exception the native side left pending.
 * Instances obtained through getBrasatecWifiConfiguration never own their native object.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IBrasatecWifiConfigurationProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the address converted to the base interface, while this class keeps the
  /// original one, so each class passes its own pointer to its own native calls.
  /// </summary>
  public IBrasatecWifiConfigurationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecWifiConfigurationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecWifiConfigurationProxy() {
    Dispose();
  }

  /// <summary>
  /// Runs from an explicit call and from the finalizer. Clearing the flag before the delete and
  /// zeroing the handle make any later call skip the native delete. base.Dispose runs last so the
  /// base then releases its upcast handle.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecWifiConfigurationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is IBrasatecWifiConfigurationProxy) && ((IBrasatecWifiConfigurationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Truncates the 64-bit address, so 0x100000010 becomes 16. Distinct addresses can share a hash
  /// code, but equal wrappers always match.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual WifiParameterTypeVector ListSupportedWifiParameterTypes() {
    // The vector wrapper is created owning its memory (true), so disposing it frees the native
    // vector.
    WifiParameterTypeVector ret = new WifiParameterTypeVector(BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_ListSupportedWifiParameterTypes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isSupported(WifiParameterTypeProxy wifiParameterType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_isSupported(swigCPtr, (int)wifiParameterType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual IWifiParameterProxy CreateWifiParameter(WifiParameterTypeProxy parameterType) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_CreateWifiParameter(swigCPtr, (int)parameterType);
    // A zero pointer yields null. Otherwise the wrapper does not own the native parameter, so
    // disposing it leaves the native object alone.
    IWifiParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IWifiParameterProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void SetWifiSettings(WifiSettingsProxy settings) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_SetWifiSettings(swigCPtr, WifiSettingsProxy.getCPtr(settings));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual WifiSettingsProxy GetWifiSettings() {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_GetWifiSettings(swigCPtr);
    WifiSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new WifiSettingsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecWifiConfigurationProxy getBrasatecWifiConfiguration(IBrasatecInterfaceProxy iObj) {
    // A null iObj is passed as a zero handle, and a zero result becomes null.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecWifiConfigurationProxy_getBrasatecWifiConfiguration(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecWifiConfigurationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecWifiConfigurationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}
}
