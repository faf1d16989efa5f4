/*
 * Wraps a native radio configuration object under the PacificCrest proxy, as a sibling of the
 * transparent and Satel proxies, and adds no calls of its own.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationTransparentFSTProxy : IRadioConfigurationPacificCrestProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base constructor gets the pointer after the upcast call, while this field keeps the one
  /// passed in, so equality and disposal here use the unconverted address.
  /// </summary>
  internal IRadioConfigurationTransparentFSTProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationTransparentFST_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationTransparentFSTProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationTransparentFSTProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationTransparentFST(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationTransparentFSTProxy) {
      equal = (((IRadioConfigurationTransparentFSTProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Only the low 32 bits of the address survive the cast to int.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
