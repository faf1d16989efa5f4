/*
 * Wraps a native radio configuration object one level below the Brimeto proxy and adds no calls of
 * its own. It keeps its own copy of the native pointer, while each base layer keeps an upcast one,
 * and it disposes, compares and hashes by that copy.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationPacificCrestProxy : IRadioConfigurationBrimetoProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationPacificCrestProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationPacificCrest_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy yields a zero handle, so callers can pass the result straight to a native call as
  /// a null pointer.
  /// </summary>
  internal static HandleRef GetCPtr(IRadioConfigurationPacificCrestProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationPacificCrestProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationPacificCrest(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationPacificCrestProxy) {
      equal = (((IRadioConfigurationPacificCrestProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
