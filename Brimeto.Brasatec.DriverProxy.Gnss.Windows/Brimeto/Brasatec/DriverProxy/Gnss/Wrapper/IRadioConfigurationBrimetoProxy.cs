/*
 * Wraps a native radio configuration object as a managed proxy layered on the output-power proxy.
 * It adds no calls of its own, only pointer bookkeeping, disposal and identity by native address.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationBrimetoProxy : IRadioConfigurationOutputPowerProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted by the upcast call, while this layer keeps the
  /// unconverted one.
  /// </summary>
  internal IRadioConfigurationBrimetoProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationBrimeto_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationBrimetoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationBrimetoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The inherited ownership flag is cleared before the delete, so the base Dispose calls
          // that follow see it false and only zero their own handles.
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationBrimeto(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationBrimetoProxy) {
      equal = (((IRadioConfigurationBrimetoProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
