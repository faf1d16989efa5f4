/*
 * Managed wrapper for one native radio configuration object that passes the upcast pointer to its
 * base and keeps the original. Dispose deletes the native side only when this wrapper owns it,
 * then clears the pointer and chains to the base.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRadioConfigurationTrimMark2Proxy : IRadioConfigurationBrimetoProxy {
  private HandleRef swigCPtr;

  internal IRadioConfigurationTrimMark2Proxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRadioConfigurationTrimMark2ProxySWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IRadioConfigurationTrimMark2Proxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationTrimMark2Proxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioConfigurationTrimMark2Proxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioConfigurationTrimMark2Proxy) {
      equal = (((IRadioConfigurationTrimMark2Proxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Keeps only the low 32 bits of the address in an unchecked context, so wrappers over
    // addresses 0x100000010 and 0x10 both hash to 16 while Equals still tells them apart.
    return (int)swigCPtr.Handle.ToInt64();
  }
}

}
