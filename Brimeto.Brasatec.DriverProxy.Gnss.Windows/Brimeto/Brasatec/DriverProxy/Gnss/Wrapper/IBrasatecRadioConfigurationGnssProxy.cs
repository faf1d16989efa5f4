/*
 * Wraps a native radio-configuration interface for a GNSS device. Callers list or check the
 * supported radio protocols, create a configuration for one protocol, read the current
 * configuration and apply one back. Ownership follows the flag passed to each wrapper. Results of
 * createRadioConfiguration and listSupportedRadioProtocols are owning. getRadioConfiguration and
 * getBrasatecRadioConfigurationGnss return non-owning views. After each native call, a
 * PendingException check rethrows any error the native code recorded.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecRadioConfigurationGnssProxy : DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;

  internal IBrasatecRadioConfigurationGnssProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef toHandleRef(IBrasatecRadioConfigurationGnssProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecRadioConfigurationGnssProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Only an owning instance deletes the native object. Because the handle is then zeroed,
      // repeated calls do nothing further before base.Dispose runs.
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecRadioConfigurationGnssProxy(swigCPtr);
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool равно = false;
    if (object.ReferenceEquals(this, obj)) {
      равно = true;
    } else if (obj as IBrasatecRadioConfigurationGnssProxy == null) {
      равно = false;
    } else {
      global::System.IntPtr cPtr = (obj as IBrasatecRadioConfigurationGnssProxy).swigCPtr.Handle;
      // Instances are equal when their native addresses match, whichever managed object wraps
      // them.
      равно = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return равно;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual RadioProtocolTypeVector listSupportedRadioProtocols() {
    // The vector is marked as owning its native list, so that list is tied to the returned
    // wrapper's lifetime.
    RadioProtocolTypeVector ret = new RadioProtocolTypeVector(global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_listSupportedRadioProtocols(swigCPtr), true);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(RadioProtocolTypeProxy radioProtocol) {
    // The protocol is passed as its underlying int value.
    bool ret = global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_isSupported(swigCPtr, (int)radioProtocol);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IRadioConfigurationGnssProxy createRadioConfiguration(RadioProtocolTypeProxy mode) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_createRadioConfiguration(swigCPtr, (int)mode);
    // The new configuration is owning and belongs to the caller. A zero pointer from native code
    // yields null instead.
    IRadioConfigurationGnssProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IRadioConfigurationGnssProxy(cPtr, true);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IRadioConfigurationGnssProxy getRadioConfiguration() {
    // This wrapper is non-owning, so disposing it leaves the device's current native configuration
    // in place.
    IRadioConfigurationGnssProxy ret = new IRadioConfigurationGnssProxy(global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_getRadioConfiguration(swigCPtr), false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setRadioConfiguration(IRadioConfigurationGnssProxy radioConfiguration) {
    // The argument is reduced to its native handle before the call. The caller's wrapper and its
    // ownership flag are left unchanged here.
    global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_setRadioConfiguration(swigCPtr, IRadioConfigurationGnssProxy.GetHandle(radioConfiguration));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecRadioConfigurationGnssProxy getBrasatecRadioConfigurationGnss(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecRadioConfigurationGnssProxy_getBrasatecRadioConfigurationGnss(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer yields null. Otherwise the view does not own its native object.
    IBrasatecRadioConfigurationGnssProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IBrasatecRadioConfigurationGnssProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
