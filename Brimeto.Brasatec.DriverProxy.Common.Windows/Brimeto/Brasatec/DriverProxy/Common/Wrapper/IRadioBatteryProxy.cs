/*
 * Wraps an unmanaged radio battery as an IBatteryProxy and holds its own pointer beside the upcast
 * one given to the base class.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IRadioBatteryProxy : IBatteryProxy {
  private HandleRef swigCPtr;

  public IRadioBatteryProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IRadioBatteryProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IRadioBatteryProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioBatteryProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // This layer is released first, and the ownership flag is already false when
          // base.Dispose runs.
          BrimetoBrasatecCommonPINVOKE.delete_IRadioBatteryProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRadioBatteryProxy) {
      IntPtr pointer = ((IRadioBatteryProxy)obj).swigCPtr.Handle;
      // Only this layer's pointers are compared, so a radio battery never equals an object that is
      // not an IRadioBatteryProxy.
      equal = (this.swigCPtr.Handle.ToInt64() == pointer.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

}

}
