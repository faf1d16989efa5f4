/*
 * Exposes the output-power settings of a native radio configuration: listing supported values,
 * checking one, and reading or writing the current one. Each call passes this layer's native
 * pointer to NativeBindings, then checks the pending-exception slot, so a native failure is
 * rethrown as a managed exception before any result is returned. Disposal deletes the native
 * object once when it is owned, and identity rests on the native address.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationOutputPowerProxy : IRadioConfigurationGnssProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationOutputPowerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationOutputPower_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy yields a zero handle, so a native call receives a null pointer.
  /// </summary>
  internal static HandleRef GetCPtr(IRadioConfigurationOutputPowerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationOutputPowerProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationOutputPower(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationOutputPowerProxy) {
      equal = (((IRadioConfigurationOutputPowerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // The address is cast to int in an unchecked context, so on 64-bit only the low 32 bits
    // remain; for example 0x100000010 hashes to 0x10. Equal handles still give equal hashes.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual DoubleVectorGNSS listSupportedOutputPowerModes() {
    // True is passed as the second argument, the same position this class's own constructor uses
    // for memory ownership.
    DoubleVectorGNSS ret = new DoubleVectorGNSS(NativeBindings.IRadioConfigurationOutputPower_listSupportedOutputPowerModes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isOutputPowerSupported(double outputPower) {
    bool ret = NativeBindings.IRadioConfigurationOutputPower_isOutputPowerSupported(swigCPtr, outputPower);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getOutputPower() {
    double ret = NativeBindings.IRadioConfigurationOutputPower_getOutputPower(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setOutputPower(double outputPower) {
    NativeBindings.IRadioConfigurationOutputPower_setOutputPower(swigCPtr, outputPower);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
