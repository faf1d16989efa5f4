/*
 * Wraps a native radio configuration object two levels below the Brimeto proxy, adding only
 * pointer bookkeeping, disposal and address-based identity.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
 public  class IRadioConfigurationSatelProxy : IRadioConfigurationPacificCrestProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationSatelProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base (NativeBindings.IRadioConfigurationSatel_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioConfigurationSatelProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationSatelProxy() {
    Dispose();
  }

  /// <summary>
  /// Repeated calls are harmless at this layer: once the handle is zero the delete is skipped, and
  /// the lock keeps two threads from both seeing it as non-zero.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationSatel(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Any subclass instance passes this type test, so matches depend on this layer's pointer
    // alone.
    if (obj is IRadioConfigurationSatelProxy) {
      equal = (((IRadioConfigurationSatelProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
