/*
 * Wraps a native correction data source object behind a managed handle and exposes its type, plus
 * a family of static getters that each view the same native object as one more specific settings
 * kind. Each getter passes the wrapper's handle to a NativeBindings function and wraps any
 * non-zero pointer it gets back in a new non-owning proxy. It then rethrows any exception the
 * native side left pending. Ownership rests on swigCMemOwn: only an owning wrapper deletes its
 * native object. Dispose, called directly or from the finalizer, clears that flag and zeros the
 * handle, so the delete happens at most once.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
/// <summary>
/// Root of the proxy hierarchy: subclasses pass a pointer converted by NativeBindings to this
/// constructor and keep their own handle to the same native object, so each level calls native code
/// with its own pointer.
/// </summary>
public class ICorrectionDataSourceProxy : IDisposable {
  /// <summary>
  /// True when disposing this wrapper must delete the native object; protected so derived Dispose
  /// methods can clear it before calling base.Dispose, which then skips its own delete.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Pairs the native pointer with this wrapper so the wrapper stays reachable until a native call
  /// that receives the HandleRef returns.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native object; every getter in this class
  /// passes false, so the views they return never free it.
  /// </summary>
  internal ICorrectionDataSourceProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so a static getter given null passes a zero pointer to
  /// the native side instead of throwing here.
  /// </summary>
  internal static HandleRef GetHandleRef(ICorrectionDataSourceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Only runs if Dispose was never called, because Dispose suppresses finalization.
  /// </summary>
  ~ICorrectionDataSourceProxy() {
    Dispose();
  }

  /// <summary>
  /// Virtual so each subclass deletes through its own native function first and then chains down
  /// here; a second call finds a zero handle and deletes nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        // Cleared before the delete so a later Dispose, or a base Dispose further down the chain,
        // cannot delete the same native object again.
        swigCMemOwn = false;
        NativeBindings.delete_ICorrectionDataSourceProxy(swigCPtr);
      }
      // Zeroed even for non-owning wrappers, so any native call made through this wrapper after
      // Dispose receives a zero handle.
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality compares the native address, not the managed object; any subclass instance passes the
  /// type test, and its root-level handle is the one compared.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj is ICorrectionDataSourceProxy && ((ICorrectionDataSourceProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
  }

  /// <summary>
  /// Built from the native address, so wrappers that are equal under Equals hash alike.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The native result arrives as an int and is cast to the enum without a range check, so an
  /// unknown value comes back as an undefined enum value rather than an error.
  /// </summary>
  public virtual CorrectionDataSourceTypeProxy getType() {
    int ret = NativeBindings.ICorrectionDataSourceProxy_getType(swigCPtr);
    // The native call reports failure by leaving a pending exception rather than through its
    // return value, so that exception is checked and thrown before the int is used.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (CorrectionDataSourceTypeProxy)ret;
  }

  /// <summary>
  /// Asks the native side for the advanced view of iObj; a zero pointer coming back yields null
  /// rather than a wrapper.
  /// </summary>
  public static ICorrectionDataSourceAdvancedProxy getCorrectionDataSourceAdvanced(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceAdvanced(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    // Wrapped with cMemoryOwn false: the view borrows the native object, so disposing or
    // finalizing it never deletes that object.
    ICorrectionDataSourceAdvancedProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceAdvancedProxy(cPtr, false);
    // The wrapper is built before the pending-exception check, so on a native failure it is
    // dropped unreturned; because it does not own the object, it deletes nothing when collected.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same pattern as the advanced getter, yielding the NTRIP settings view or null.
  /// </summary>
  public static ICorrectionDataSourceNTRIPSettingsProxy getCorrectionDataSourceNTRIPSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceNTRIPSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceNTRIPSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceNTRIPSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Returns a radio rover view whose constructor converts the pointer for each base level in turn;
  /// the base station index accessors live on that class.
  /// </summary>
  public static ICorrectionDataSourceRadioRoverSettingsProxy getCorrectionDataSourceRadioRoverSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceRadioRoverSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceRadioRoverSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceRadioRoverSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The radio base view adds no members beyond the radio settings chain it inherits.
  /// </summary>
  public static ICorrectionDataSourceRadioBaseSettingsProxy getCorrectionDataSourceRadioBaseSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceRadioBaseSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceRadioBaseSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceRadioBaseSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The Bluetooth rover and base views follow the same pattern: non-owning, and null when the
  /// pointer is zero.
  /// </summary>
  public static ICorrectionDataSourceBluetoothRoverSettingsProxy getCorrectionDataSourceBluetoothRoverSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceBluetoothRoverSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceBluetoothRoverSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceBluetoothRoverSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionDataSourceBluetoothBaseSettingsProxy getCorrectionDataSourceBluetoothBaseSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceBluetoothBaseSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceBluetoothBaseSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceBluetoothBaseSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Satellite variant of the RTX settings view; the IP variant follows with its own native
  /// function and proxy type.
  /// </summary>
  public static ICorrectionDataSourceRTXViaSatelliteSettingsProxy getCorrectionDataSourceRTXViaSatelliteSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceRTXViaSatelliteSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceRTXViaSatelliteSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceRTXViaSatelliteSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionDataSourceRTXViaIpSettingsProxy getCorrectionDataSourceRTXViaIpSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceRTXViaIpSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceRTXViaIpSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceRTXViaIpSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Hub settings view, obtained the same way.
  /// </summary>
  public static ICorrectionDataSourceBrimetoHubSettingsProxy getCorrectionDataSourceBrimetoHubSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceBrimetoHubSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceBrimetoHubSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceBrimetoHubSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Separate from the plain NTRIP getter above: it calls a different native function and returns a
  /// different proxy type.
  /// </summary>
  public static ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy getCorrectionDataSourceNTRIPWithVRSPositionSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceNTRIPWithVRSPositionSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The three GSM getters (base, internal, external) each map to their own native function and
  /// proxy type.
  /// </summary>
  public static ICorrectionDataSourceGSMBaseSettingsProxy getCorrectionDataSourceGSMBaseSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceGSMBaseSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceGSMBaseSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceGSMBaseSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionDataSourceGSMInternalSettingsProxy getCorrectionDataSourceGSMInternalSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceGSMInternalSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceGSMInternalSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceGSMInternalSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionDataSourceGSMExternalSettingsProxy getCorrectionDataSourceGSMExternalSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceGSMExternalSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceGSMExternalSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceGSMExternalSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Direct IP settings, with a separate base-side variant next.
  /// </summary>
  public static ICorrectionDataSourceDirectIPSettingsProxy getCorrectionDataSourceDirectIPSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceDirectIPSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceDirectIPSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceDirectIPSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionDataSourceDirectIPBaseSettingsProxy getCorrectionDataSourceDirectIPBaseSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceDirectIPBaseSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceDirectIPBaseSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceDirectIPBaseSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// TCP settings view; a zero pointer again gives null.
  /// </summary>
  public static ICorrectionDataSourceTCPSettingsProxy getCorrectionDataSourceTCPSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceTCPSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceTCPSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceTCPSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Generic base settings view, distinct from the radio, Bluetooth, GSM and direct IP base
  /// variants above.
  /// </summary>
  public static ICorrectionDataSourceBaseSettingsProxy getCorrectionDataSourceBaseSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceBaseSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceBaseSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceBaseSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// PPP service settings view, same non-owning wrapping.
  /// </summary>
  public static ICorrectionDataSourcePPPServiceSettingsProxy getCorrectionDataSourcePPPServiceSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourcePPPServiceSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourcePPPServiceSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourcePPPServiceSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Last of the views; like the others, it throws any pending native exception only after wrapping
  /// the pointer.
  /// </summary>
  public static ICorrectionDataSourceExternalCorrectionDataSettingsProxy getCorrectionDataSourceExternalCorrectionDataSettings(ICorrectionDataSourceProxy iObj) {
    IntPtr cPtr = NativeBindings.getCorrectionDataSourceExternalCorrectionDataSettings(ICorrectionDataSourceProxy.GetHandleRef(iObj));
    ICorrectionDataSourceExternalCorrectionDataSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new ICorrectionDataSourceExternalCorrectionDataSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
