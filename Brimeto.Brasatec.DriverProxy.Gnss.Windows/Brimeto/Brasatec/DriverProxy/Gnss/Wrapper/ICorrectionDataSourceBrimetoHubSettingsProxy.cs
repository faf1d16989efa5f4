/*
 * Wraps a native hub correction-source settings object so managed code can read and write its
 * options. These are the local-settings, RTX fallback, SBAS and survey-monitor switches, the local
 * correction type, server address, port, user, password, mount point and data format, plus
 * connection-state listeners. Each accessor passes the stored native handle to a matching
 * NativeBindings entry point, then checks the pending-exception slot and rethrows any error raised
 * natively before returning. The object holds two handles to the same native object: its own, and
 * the upcast one kept by ICorrectionDataSourceProxy. Dispose releases its own handle first and
 * then the base's.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICorrectionDataSourceBrimetoHubSettingsProxy : ICorrectionDataSourceProxy {
  /// <summary>
  /// Handle to the native object typed as this class; it is zero once disposed, and the accessors
  /// then pass a null pointer to the native side.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to its own native type by the upcast binding, while
  /// this class keeps the original cPtr; cMemoryOwn decides whether Dispose deletes the native
  /// object.
  /// </summary>
  internal ICorrectionDataSourceBrimetoHubSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Returns a zero handle for a null proxy instead of throwing, so a null argument reaches the
  /// native side as a null pointer.
  /// </summary>
  internal static HandleRef HandleOf(ICorrectionDataSourceBrimetoHubSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs Dispose on the finalizer thread when the proxy was never disposed explicitly.
  /// </summary>
  ~ICorrectionDataSourceBrimetoHubSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Locks the instance so an explicit Dispose and the finalizer cannot both delete the native
  /// object. The owned flag is cleared before the delete and the handle is zeroed after it, so a
  /// second call skips both steps. A proxy that does not own its object only forgets the handle.
  /// The flag is inherited, so base.Dispose, which runs last, sees it already false.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICorrectionDataSourceBrimetoHubSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // With the handle released the finalizer has nothing left to do, so it is switched off; this
      // also runs when the handle was already zero.
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Identity is the native address, not the managed reference: two proxies wrapping the same
  /// native object are equal. Because disposal zeroes the handle, two disposed proxies also compare
  /// equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool isEquals = false;
    if (obj is ICorrectionDataSourceBrimetoHubSettingsProxy && ((ICorrectionDataSourceBrimetoHubSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64())
      isEquals = true;
    return isEquals;
  }

  /// <summary>
  /// Truncates the 64-bit address to int, which keeps it consistent with Equals: equal handles give
  /// equal hashes, though distinct addresses may collide.
  /// </summary>
  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Crosses the native boundary as its integer position (Unknown 0, InActive 1, NTRIP 2, DirectIP
  /// 3), so reordering members changes what the native side receives.
  /// </summary>
  public enum LocalCorrectionTypeProxy {
    LocalCorrectionType_Unknown,
    LocalCorrectionType_InActive,
    LocalCorrectionType_NTRIP,
    LocalCorrectionType_DirectIP
  }

  public virtual bool getUseLocalSettings() {
    bool ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getUseLocalSettings(swigCPtr);
    // Errors raised natively are stored as a pending exception rather than unwinding into managed
    // code. The exception is taken and thrown here, so the returned value is discarded on failure,
    // and every accessor below repeats this check.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setUseLocalSettings(bool on) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setUseLocalSettings(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual bool getUseRTXFallBack() {
    bool ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getUseRTXFallBack(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setUseRTXFallBack(bool on) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setUseRTXFallBack(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual bool getUseSBAS() {
    bool ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSBAS(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setUseSBAS(bool on) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSBAS(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual bool getUseSurveyMonitor() {
    bool ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getUseSurveyMonitor(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setUseSurveyMonitor(bool on) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setUseSurveyMonitor(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Only the listener's native pointer is passed; this proxy keeps no managed reference to the
  /// listener.
  /// </summary>
  public virtual void addConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_addConnectionStateListener(swigCPtr, IRTKConnectionStatusListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passes the same kind of native pointer as addConnectionStateListener; this class keeps no
  /// listener list of its own.
  /// </summary>
  public virtual void removeConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_removeConnectionStateListener(swigCPtr, IRTKConnectionStatusListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual ICorrectionDataSourceBrimetoHubSettingsProxy.LocalCorrectionTypeProxy getLocalCorrectionType() {
    // The value arrives as a plain int and the cast does no range check, so an unexpected native
    // value such as 7 yields an unnamed enum value instead of an error.
    int ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (ICorrectionDataSourceBrimetoHubSettingsProxy.LocalCorrectionTypeProxy)ret;
  }

  public virtual void setLocalCorrectionType(ICorrectionDataSourceBrimetoHubSettingsProxy.LocalCorrectionTypeProxy correctionType) {
    // Sends the member's integer; for example, NTRIP goes out as 2.
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionType(swigCPtr, (int)correctionType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual String getLocalServerAddress() {
    String ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerAddress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLocalServerAddress(String address) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerAddress(swigCPtr, address);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int getLocalServerPort() {
    int ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalServerPort(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLocalServerPort(int port) {
    // The port is forwarded as given with no range check here, so 70000 reaches the native side
    // unchanged.
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalServerPort(swigCPtr, port);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual String getLocalUser() {
    String ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalUser(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLocalUser(String user) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalUser(swigCPtr, user);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual String getLocalPassword() {
    String ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalPassword(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLocalPassword(String password) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalPassword(swigCPtr, password);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual String getLocalMountPoint() {
    String ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalMountPoint(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLocalMountPoint(String mountPoint) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalMountPoint(swigCPtr, mountPoint);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual CorrectionDataFormatProxy getLocalCorrectionDataFormat() {
    // Uses the same unchecked int-to-enum cast as getLocalCorrectionType, applied to the shared
    // CorrectionDataFormatProxy enum.
    int ret = NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_getLocalCorrectionDataFormat(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (CorrectionDataFormatProxy)ret;
  }

  public virtual void setLocalCorrectionDataFormat(CorrectionDataFormatProxy correctionDataFormat) {
    NativeBindings.ICorrectionDataSourceBrimetoHubSettingsProxy_setLocalCorrectionDataFormat(swigCPtr, (int)correctionDataFormat);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
