/*
 * Gives managed code access to a native USB connection-settings object, reading and writing its
 * vendor and product identifiers. Every accessor forwards the stored handle through
 * BrimetoBrasatecCommonPINVOKE and throws any pending native exception right after the call.
 * Dispose deletes the native object only when this wrapper owns it, then lets the base class
 * release its own view.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class IConnectionParameterUSBSettingsProxy : IConnectionParameterExternalSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class is built from the upcast pointer, and the unconverted pointer is kept here for
  /// the USB-specific entry points.
  /// </summary>
  public IConnectionParameterUSBSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterUSBSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterUSBSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // With the handle already zero, disposal only repeats the finalizer suppression and the base
      // disposal.
      if(swigCPtr.Handle != IntPtr.Zero) {
        // A wrapper built with cMemoryOwn false clears its handle but leaves the native object
        // alive for its owner.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterUSBSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool returnValue;
    if (obj == null || !(obj is IConnectionParameterUSBSettingsProxy))
      return false;
    // Two wrappers are equal exactly when their native pointers match, whatever their managed
    // identity.
    returnValue = (((IConnectionParameterUSBSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return returnValue;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The int from native code is cast straight to the enum, so an unlisted value yields an
    // undefined member rather than an error.
    return (ConnectionParameterTypeProxy)ret;
  }

  public virtual int getVendorId() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_getVendorId(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setVendorId(int vendorId) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_setVendorId(swigCPtr, vendorId);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual int getProductId() {
    int ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_getProductId(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Setting the product ID does not touch the vendor ID, so each must be set on its own.
  /// </summary>
  public virtual void setProductId(int productId) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterUSBSettingsProxy_setProductId(swigCPtr, productId);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
