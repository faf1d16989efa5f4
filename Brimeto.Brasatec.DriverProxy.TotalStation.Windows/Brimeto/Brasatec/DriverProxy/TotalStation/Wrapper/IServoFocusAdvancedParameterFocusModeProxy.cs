/*
 * Exposes a native focus-mode parameter object to managed code, so callers can read and set its
 * focus mode, list the supported modes and test one mode. Each proxy keeps its own native pointer,
 * while the base class keeps the upcast pointer, and both share the inherited swigCMemOwn flag.
 * After each native call, any pending native error is thrown here as a managed exception.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IServoFocusAdvancedParameterFocusModeProxy : IServoFocusAdvancedParameterProxy {
  private HandleRef swigCPtr;

  internal IServoFocusAdvancedParameterFocusModeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IServoFocusAdvancedParameterFocusModeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IServoFocusAdvancedParameterFocusModeProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusAdvancedParameterFocusModeProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // Clearing the shared flag before deleting means base.Dispose below only zeroes its own
        // handle and does not delete the same native object a second time.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IServoFocusAdvancedParameterFocusModeProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IServoFocusAdvancedParameterFocusModeProxy)
      equal = (((IServoFocusAdvancedParameterFocusModeProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The hash comes from the native address, so proxies that Equals calls equal share a hash, and
    // every disposed proxy hashes as zero.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy getMode() {
    int ret = NativeBindings.CSharp_IServoFocusAdvancedParameterFocusModeProxy_getMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast to the enum without checking that it names a defined member.
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)ret;
  }

  public virtual void setMode(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy focusMode) {
    NativeBindings.CSharp_IServoFocusAdvancedParameterFocusModeProxy_setMode(swigCPtr, (int)focusMode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual FocusModeVector listSupportedFocusModes() {
    // The vector is created with ownership true, so disposing it releases the native list that
    // this call returned.
    FocusModeVector ret = new FocusModeVector(NativeBindings.CSharp_IServoFocusAdvancedParameterFocusModeProxy_listSupportedFocusModes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy focusMode) {
    bool ret = NativeBindings.CSharp_IServoFocusAdvancedParameterFocusModeProxy_isSupported(swigCPtr, (int)focusMode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
