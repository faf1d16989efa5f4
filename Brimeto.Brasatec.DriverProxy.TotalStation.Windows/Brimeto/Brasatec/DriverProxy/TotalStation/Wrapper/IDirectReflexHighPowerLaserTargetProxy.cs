/*
 * Extends the direct-reflex target wrapper with a single read-only value, the laser offset,
 * fetched from the native object on each call. This class holds its own pointer, and the base
 * holds the upcast one. Dispose deletes the native object only while the inherited ownership flag
 * is set, then calls the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IDirectReflexHighPowerLaserTargetProxy : IDirectReflexTargetProxy {
  private HandleRef swigCPtr;

  internal IDirectReflexHighPowerLaserTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(TotalStationCalibration.NativeBindings.CSharp_IDirectReflexHighPowerLaserTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IDirectReflexHighPowerLaserTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDirectReflexHighPowerLaserTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TotalStationCalibration.NativeBindings.CSharp_delete_IDirectReflexHighPowerLaserTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool result;
    if (obj == null) result = false;
    else result = (obj as IDirectReflexHighPowerLaserTargetProxy == null) ? false : ((IDirectReflexHighPowerLaserTargetProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getLaserOffset() {
    // A native error recorded during the read is thrown below instead of ret being returned.
    double ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexHighPowerLaserTargetProxy_getLaserOffset(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
