/*
 * Exposes the sensitivity-mode settings of a native radio configuration: listing supported modes,
 * checking one, and reading or writing the current mode. Modes cross the native boundary as plain
 * integers cast to and from RadioSensitivityModeProxy. Each call passes this layer's pointer to
 * NativeBindings, then rethrows any exception the native side left pending. Disposal, equality and
 * hashing follow the native address held by this layer.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationSensitivityProxy : IRadioConfigurationGnssProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationSensitivityProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationSensitivity_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationSensitivityProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationSensitivityProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationSensitivity(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationSensitivityProxy) {
      equal = (((IRadioConfigurationSensitivityProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual RadioSensitivityModeVector listSupportedSensitivityModes() {
    // The returned native list is wrapped with true as its second argument, the same position this
    // class's constructor uses for ownership.
    RadioSensitivityModeVector ret = new RadioSensitivityModeVector(NativeBindings.IRadioConfigurationSensitivity_listSupportedSensitivityModes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSensitivityModeSupported(RadioSensitivityModeProxy radioSensitivity) {
    // The enum is sent as its int value. C# does not check that an enum holds a declared member,
    // so any int-valued mode is forwarded unchanged.
    bool ret = NativeBindings.IRadioConfigurationSensitivity_isSensitivityModeSupported(swigCPtr, (int)radioSensitivity);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual RadioSensitivityModeProxy getSensitivity() {
    // Casting the returned int back is also unchecked, so a code with no named member comes back
    // as an unnamed enum value.
    RadioSensitivityModeProxy ret = (RadioSensitivityModeProxy)NativeBindings.IRadioConfigurationSensitivity_getSensitivity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setSensitivity(RadioSensitivityModeProxy radioSensitivity) {
    NativeBindings.IRadioConfigurationSensitivity_setSensitivity(swigCPtr, (int)radioSensitivity);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
