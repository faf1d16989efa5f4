/*
 * Wraps a native link-parameter object behind a managed handle and deletes it through the native
 * delete call only when this wrapper owns it. Each native call passes the stored handle, then
 * checks the pending-exception slot and rethrows what native code recorded, so errors arrive as
 * managed exceptions after the call returns. The static accessors pass a parameter's handle to
 * native lookup functions and wrap each non-zero result in a non-owning typed wrapper. Derived
 * wrappers keep their own pointer and chain their disposal to this class.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterProxy : IDisposable {
  /// <summary>
  /// Native address of the object; it is reset to zero on disposal, which makes later Dispose calls
  /// skip the delete.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; it is protected so derived wrappers can
  /// clear it before calling base Dispose, which stops a second delete of the same object.
  /// </summary>
  protected bool swigCMemOwn;

  internal ILinkParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null maps to a zero handle, so the static accessors pass a zero pointer to native code instead
  /// of throwing on a null parameter.
  /// </summary>
  internal static HandleRef GetCPtr(ILinkParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs only for wrappers never disposed, because Dispose suppresses finalization.
  /// </summary>
  ~ILinkParameterProxy() {
    Dispose();
  }

  /// <summary>
  /// Repeated calls are harmless: the first deletes an owned object and zeroes the handle, and
  /// later calls find a zero handle. The flag is cleared before the delete so this wrapper cannot
  /// delete twice.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILinkParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality means the same native address, so two distinct wrappers around one native object
  /// compare equal.
  /// </summary>
  public override bool Equals(Object obj) {
    if  (!(obj is ILinkParameterProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILinkParameterProxy)obj).swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Keeps the low 32 bits of the address, so 0x100000010 hashes to 16; equal addresses always give
  /// equal hashes, matching Equals.
  /// </summary>
  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The native int is cast to the enum unchecked, so a value with no enum name passes through
  /// unchanged.
  /// </summary>
  public virtual LinkParameterTypeProxy getType() {
    int ret = App.Gnss.NativeBindings.ILinkParameterProxy_getType(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return (LinkParameterTypeProxy)ret;
  }

  /// <summary>
  /// Ownership is passed as false, so disposing the result never deletes the native object; a zero
  /// pointer gives null. The same pattern holds for each accessor below.
  /// </summary>
  public static ILinkParameterInternalInternetSettingsProxy getLinkParameterInternalInternetSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterInternalInternetSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterInternalInternetSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterInternalInternetSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterInternalRadioSettingsProxy getLinkParameterInternalRadioSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterInternalRadioSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterInternalRadioSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterInternalRadioSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterInternalBluetoothSettingsProxy getLinkParameterInternalBluetoothSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterInternalBluetoothSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterInternalBluetoothSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterInternalBluetoothSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterControllerInternetSettingsProxy getLinkParameterControllerInternetSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterControllerInternetSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterControllerInternetSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterControllerInternetSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterRTXSatelliteSettingsProxy getLinkParameterRTXSatelliteSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterRTXSatelliteSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterRTXSatelliteSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterRTXSatelliteSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterSatelliteSettingsProxy getLinkParameterSatelliteSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterSatelliteSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterSatelliteSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterSatelliteSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterInternalModemSettingsProxy getLinkParameterInternalModemSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterInternalModemSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterInternalModemSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterInternalModemSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterBluetoothModemSettingsProxy getLinkParameterBluetoothModemSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterBluetoothModemSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterBluetoothModemSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterBluetoothModemSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILinkParameterExternalRadioSettingsProxy getLinkParameterExternalRadioSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterExternalRadioSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterExternalRadioSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterExternalRadioSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// A null iObj reaches native code as a zero handle, and the native result alone decides between
  /// null and a wrapper.
  /// </summary>
  public static ILinkParameterExternalCorrectionDataSettingsProxy getLinkParameterExternalCorrectionDataSettings(ILinkParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.FactoryProxy_getLinkParameterExternalCorrectionDataSettings(ILinkParameterProxy.GetCPtr(iObj));
    ILinkParameterExternalCorrectionDataSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILinkParameterExternalCorrectionDataSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
