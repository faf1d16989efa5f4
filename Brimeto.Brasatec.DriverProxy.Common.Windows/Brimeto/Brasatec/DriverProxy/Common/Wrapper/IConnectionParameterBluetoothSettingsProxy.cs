/*
 * Wraps a native Bluetooth connection-parameter object so managed code can read its connection
 * type and get or set its address through calls in BrimetoBrasatecCommonPINVOKE. Every accessor
 * passes the held native pointer and then rethrows any exception the native side left pending.
 * Disposal, whether explicit or from the finalizer, deletes the native object only when this
 * wrapper owns it, then hands on to the base class's Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{

	using System;
	using System.Runtime.InteropServices;

public class IConnectionParameterBluetoothSettingsProxy : IConnectionParameterExternalSettingsProxy {
  /// <summary>
  /// Hides the base class's pointer. This one holds the address as this type sees it, while the
  /// base keeps the upcast address.
  /// </summary>
  private new HandleRef swigCPtr;

  public IConnectionParameterBluetoothSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterBluetoothSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterBluetoothSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterBluetoothSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the native delete, so a repeated Dispose cannot delete the
          // same object twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterBluetoothSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterBluetoothSettingsProxy) {
      IConnectionParameterBluetoothSettingsProxy p = (IConnectionParameterBluetoothSettingsProxy)obj;
      // Equality means the same native address, so two wrappers over one native object are equal.
      // A null or other-typed argument gives false.
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public override ConnectionParameterTypeProxy getConnectionParameterType() {
    ConnectionParameterTypeProxy ret = (ConnectionParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.IConnectionParameterBluetoothSettingsProxy_getConnectionParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual string getAddress() {
    string ret = BrimetoBrasatecCommonPINVOKE.IConnectionParameterBluetoothSettingsProxy_getAddress(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setAddress(string address) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterBluetoothSettingsProxy_setAddress(swigCPtr, address);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}
}
