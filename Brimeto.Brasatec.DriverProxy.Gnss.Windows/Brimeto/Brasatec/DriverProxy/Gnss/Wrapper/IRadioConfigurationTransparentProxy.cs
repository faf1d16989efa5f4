/*
 * Wraps a native radio configuration object under the PacificCrest proxy, adding no calls of its
 * own, only this layer's pointer, disposal and address-based identity.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationTransparentProxy : IRadioConfigurationPacificCrestProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationTransparentProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationTransparent_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationTransparentProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationTransparentProxy() {
    Dispose();
  }

  public override void Dispose() {
    // Locking on the proxy itself makes concurrent Dispose calls on it run one at a time, so the
    // flag check and the native delete happen at most once.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationTransparent(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationTransparentProxy) {
      // Two proxies are equal only when this layer's handles match, and a null or unrelated object
      // gives false.
      equal = (((IRadioConfigurationTransparentProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
