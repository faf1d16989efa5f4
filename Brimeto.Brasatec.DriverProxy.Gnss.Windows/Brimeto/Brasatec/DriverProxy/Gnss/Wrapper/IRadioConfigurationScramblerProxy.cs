/*
 * Exposes a native radio configuration's scrambler switch as a boolean getter and setter, layered
 * directly on the GNSS radio configuration proxy. Both calls pass this layer's native pointer and
 * then rethrow any exception the native side left pending, so a failed read never returns a value.
 * Disposal deletes the native object once when this proxy owns it, then passes disposal on to the
 * base.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationScramblerProxy : IRadioConfigurationGnssProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationScramblerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationScrambler_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationScramblerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The finalizer reuses Dispose, and Dispose suppresses further finalization, so a proxy that was
  /// disposed explicitly is not finalized again.
  /// </summary>
  ~IRadioConfigurationScramblerProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationScrambler(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationScramblerProxy) {
      equal = (((IRadioConfigurationScramblerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual bool getScramblerOn() {
    bool ret = NativeBindings.IRadioConfigurationScrambler_getScramblerOn(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setScramblerOn(bool scrambler) {
    NativeBindings.IRadioConfigurationScrambler_setScramblerOn(swigCPtr, scrambler);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
