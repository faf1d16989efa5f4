/*
 * Wraps a native TCP correction-source settings object, exposing server address and port accessors
 * and connection-state listener registration. It is the base of
 * ICorrectionDataSourceRTXViaIpSettingsProxy. Each call forwards the stored handle to
 * NativeBindings, then rethrows any exception the native side left pending. Disposal deletes the
 * native object only when owned, then passes on to ICorrectionDataSourceProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICorrectionDataSourceTCPSettingsProxy : ICorrectionDataSourceProxy {
  /// <summary>
  /// Private to this level, so zeroing it here leaves a subclass's own handle untouched; the
  /// subclass's Dispose reaches this one through base.Dispose.
  /// </summary>
  private HandleRef swigCPtr;

  internal ICorrectionDataSourceTCPSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceTCPSettingsProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef HandleOf(ICorrectionDataSourceTCPSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceTCPSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// When called from a subclass's Dispose, the subclass already holds the lock on this same
  /// instance; the lock is reentrant, so taking it again here does not block.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICorrectionDataSourceTCPSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool isEquals = false;
    if (obj is ICorrectionDataSourceTCPSettingsProxy && ((ICorrectionDataSourceTCPSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64())
      isEquals = true;
    return isEquals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void addConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    // Passes only the listener's native pointer; no managed reference to the listener is stored
    // here.
    NativeBindings.ICorrectionDataSourceTCPSettingsProxy_addConnectionStateListener(swigCPtr, IRTKConnectionStatusListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    NativeBindings.ICorrectionDataSourceTCPSettingsProxy_removeConnectionStateListener(swigCPtr, IRTKConnectionStatusListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual String getServerAddress() {
    String ret = NativeBindings.ICorrectionDataSourceTCPSettingsProxy_getServerAddress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setServerAddress(String serverAddress) {
    NativeBindings.ICorrectionDataSourceTCPSettingsProxy_setServerAddress(swigCPtr, serverAddress);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int getServerPort() {
    int ret = NativeBindings.ICorrectionDataSourceTCPSettingsProxy_getServerPort(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The port goes to the native side as given, with no range check here.
  /// </summary>
  public virtual void setServerPort(int port) {
    NativeBindings.ICorrectionDataSourceTCPSettingsProxy_setServerPort(swigCPtr, port);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
