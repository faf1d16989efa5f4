/*
 * Wraps a native Wi-Fi restrictions parameter object and gives managed code its country code, its
 * list of supported country codes and two boolean flags. Each accessor passes this wrapper's
 * native pointer to a matching entry point in BrimetoBrasatecCommonPINVOKE. It then rethrows any
 * exception the native side left pending, so a native failure surfaces as a managed exception
 * right after the call. The wrapper keeps its own pointer while the base class holds the upcast
 * pointer, and both are released through the Dispose chain.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IWifiParameterRestrictionsProxy : IWifiParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the base-class type, while swigCPtr keeps the
  /// original for this class's own calls; cMemoryOwn decides whether disposing deletes the native
  /// object.
  /// </summary>
  public IWifiParameterRestrictionsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so it reaches native code as a null pointer.
  /// </summary>
  public static HandleRef getCPtr(IWifiParameterRestrictionsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IWifiParameterRestrictionsProxy() {
    Dispose();
  }

  /// <summary>
  /// Only an owning wrapper deletes the native object. The inherited ownership flag is cleared
  /// before the delete and the handle is zeroed after it, so a second Dispose or the finalizer
  /// skips the delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IWifiParameterRestrictionsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Suppressing finalization after an explicit Dispose stops the finalizer from running it
      // again; base.Dispose then releases the base-class side.
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Equality is by native address, not by wrapper reference: two wrappers around one native object
  /// are equal, and null or any other type gives false.
  /// </summary>
  public override bool Equals(object obj) { 
    bool equal = false;
    if (obj is IWifiParameterRestrictionsProxy) 
      equal = (swigCPtr.Handle == ((IWifiParameterRestrictionsProxy)obj).swigCPtr.Handle);

    return equal; 
  }

  /// <summary>
  /// The address is truncated to 32 bits; in the default unchecked context a handle of 0x100000010
  /// gives 16. Equal wrappers still get equal hashes.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public override WifiParameterTypeProxy getParameterType() {
    // The native call returns a plain int, and the cast to the enum does no range check, so a
    // value with no named member passes through unchanged.
    int ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_getParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (WifiParameterTypeProxy)ret;
  }

  public virtual CountryCodeVector ListSupportedCountryCode() {
    // The vector wrapper is created with ownership set, so disposing it deletes the native vector
    // it wraps.
    CountryCodeVector ret = new CountryCodeVector(BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_ListSupportedCountryCode(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool IsSupported(CountryCodeProxy countryCode) {
    // The enum crosses to native code as its int value.
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_IsSupported(swigCPtr, (int)countryCode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual CountryCodeProxy getCountryCode() {
    int ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_getCountryCode(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (CountryCodeProxy)ret;
  }

  public virtual void setCountryCode(CountryCodeProxy CountryCode) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_setCountryCode(swigCPtr, (int)CountryCode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual bool getUseDFS60s() {
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_getUseDFS60s(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setUseDFS60s(bool useDFS60s) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_setUseDFS60s(swigCPtr, useDFS60s);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual bool getIndoorOnly() {
    bool ret = BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_getIndoorOnly(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setIndoorOnly(bool indoorOnly) {
    BrimetoBrasatecCommonPINVOKE.IWifiParameterRestrictionsProxy_setIndoorOnly(swigCPtr, indoorOnly);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
