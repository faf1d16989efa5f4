namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecReticleProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecReticleProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecReticleProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecReticleProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecReticleProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecReticleProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecReticleProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IBrasatecReticleProxy getBrasatecReticle(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecReticleProxy_getBrasatecReticle(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecReticleProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecReticleProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getBrightness() {
    int ret = NativeBindings.CSharp_IBrasatecReticleProxy_getBrightness(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setBrightness(int level) {
    NativeBindings.CSharp_IBrasatecReticleProxy_setBrightness(swigCPtr, level);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
