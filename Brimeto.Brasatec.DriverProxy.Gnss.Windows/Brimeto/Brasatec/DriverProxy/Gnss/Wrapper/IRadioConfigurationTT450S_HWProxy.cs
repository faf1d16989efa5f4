/*
 * Wraps one native radio configuration object in a managed class that keeps the object's own
 * pointer while its base class holds an upcast pointer. Dispose frees the native object only when
 * this wrapper owns it. Equality follows the native address.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRadioConfigurationTT450S_HWProxy : IRadioConfigurationBrimetoProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationTT450S_HWProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRadioConfigurationTT450S_HWProxySWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IRadioConfigurationTT450S_HWProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationTT450S_HWProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Only an owning wrapper deletes the native object. The flag is cleared first, so a second
        // Dispose or the finalizer cannot delete it twice.
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationTT450S_HWProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationTT450S_HWProxy) {
      equal = (((IRadioConfigurationTT450S_HWProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
}

}
