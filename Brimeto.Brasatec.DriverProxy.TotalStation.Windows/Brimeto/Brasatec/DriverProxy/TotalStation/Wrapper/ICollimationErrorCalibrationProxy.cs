/*
 * Wraps a native collimation-error calibration as a calibration container. This class keeps its
 * own native pointer, and the base class gets the upcast pointer. Instances come from the static
 * getCollimationErrorCalibration lookup, which never takes ownership, or from the internal
 * constructor. Dispose deletes the native object only while the ownership flag is set, then hands
 * over to the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ICollimationErrorCalibrationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the container view of the same native object, while
  /// this class keeps the unconverted one for its own native calls.
  /// </summary>
  internal ICollimationErrorCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICollimationErrorCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICollimationErrorCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // The ownership flag is inherited, and it is cleared before the delete, so a later Dispose
        // or the finalizer cannot delete the native object twice.
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TotalStationCalibration.NativeBindings.CSharp_delete_ICollimationErrorCalibrationProxy(swigCPtr);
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
    else result = (obj as ICollimationErrorCalibrationProxy == null) ? false : ((ICollimationErrorCalibrationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static ICollimationErrorCalibrationProxy getCollimationErrorCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorCalibrationProxy_getCollimationErrorCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // Passing false means disposing the returned wrapper leaves the native object alive, and a
    // zero pointer from the native lookup gives null.
    ICollimationErrorCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new ICollimationErrorCalibrationProxy(cPtr, false);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
