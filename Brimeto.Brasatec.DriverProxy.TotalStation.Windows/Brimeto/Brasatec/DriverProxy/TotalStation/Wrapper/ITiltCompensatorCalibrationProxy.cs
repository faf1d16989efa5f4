/*
 * Wraps a native tilt compensator calibration that is also a calibration container. The
 * constructor passes the upcast native pointer to the base wrapper and keeps its own typed
 * pointer. Dispose releases this level's native object before handing on to the base Dispose.
 * getTiltCompensatorCalibration turns a container wrapper into this typed view.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITiltCompensatorCalibrationProxy : global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  internal ITiltCompensatorCalibrationProxy(nint cPtr, bool cMemoryOwn) : base(NativeBindings.ITiltCompensatorCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ITiltCompensatorCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltCompensatorCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ITiltCompensatorCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if ((object)this == obj)
    {
      return true;
    }
    var other = obj as ITiltCompensatorCalibrationProxy;

    if( other == null )
    {
        return false;
    }

    return (swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
  }

  public static ITiltCompensatorCalibrationProxy getTiltCompensatorCalibration(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    nint cPtr = NativeBindings.ITiltCompensatorCalibrationProxy_getTiltCompensatorCalibration(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // A zero native pointer gives null. Otherwise the wrapper is built with ownership off, so its
    // Dispose only forgets the address and never deletes the native object.
    ITiltCompensatorCalibrationProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new ITiltCompensatorCalibrationProxy(cPtr, false);
    // The pending native error is checked after the wrapper is built, so on failure the wrapper is
    // discarded and the exception is thrown instead.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
