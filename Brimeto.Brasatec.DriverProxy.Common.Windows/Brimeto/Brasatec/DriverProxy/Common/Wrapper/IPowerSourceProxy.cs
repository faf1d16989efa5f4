/*
 * Wraps an unmanaged power source, reports its type, and gives typed views of it as an internal
 * battery, a radio battery or an external power supply. The three static getters take a wrapper
 * and pass its handle to BrimetoBrasatecCommonPINVOKE, using a zero handle for null. Any non-zero
 * pointer that comes back is wrapped in a new proxy created with cMemoryOwn false. After every
 * call a pending exception is rethrown before the result reaches the caller.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IPowerSourceProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IPowerSourceProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPowerSourceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPowerSourceProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IPowerSourceProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IPowerSourceProxy) {
      IntPtr pointer = ((IPowerSourceProxy)obj).swigCPtr.Handle;
      // Two wrappers are equal when they hold the same pointer, even if they were created
      // separately.
      equal = (this.swigCPtr.Handle.ToInt64() == pointer.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual PowerSourceTypeProxy getPowerSourceType() {
    // Casting to the enum does not check the range, so a value with no named member passes through
    // unchanged.
    PowerSourceTypeProxy ret = (PowerSourceTypeProxy)BrimetoBrasatecCommonPINVOKE.IPowerSourceProxy_getPowerSourceType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IInternalBatteryProxy getInternalBattery(IPowerSourceProxy iObj) {
    // A null iObj becomes a zero handle through getCPtr rather than causing a
    // NullReferenceException here.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IPowerSourceProxy_getInternalBattery(IPowerSourceProxy.getCPtr(iObj));
    // A zero pointer yields null; otherwise the new wrapper is marked as not owning the object it
    // points to.
    IInternalBatteryProxy ret = (cPtr == IntPtr.Zero) ? null : new IInternalBatteryProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IRadioBatteryProxy getRadioBattery(IPowerSourceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IPowerSourceProxy_getRadioBattery(IPowerSourceProxy.getCPtr(iObj));
    IRadioBatteryProxy ret = (cPtr == IntPtr.Zero) ? null : new IRadioBatteryProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IExternalPowerProxy getExternalPower(IPowerSourceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IPowerSourceProxy_getExternalPower(IPowerSourceProxy.getCPtr(iObj));
    IExternalPowerProxy ret = (cPtr == IntPtr.Zero) ? null : new IExternalPowerProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
