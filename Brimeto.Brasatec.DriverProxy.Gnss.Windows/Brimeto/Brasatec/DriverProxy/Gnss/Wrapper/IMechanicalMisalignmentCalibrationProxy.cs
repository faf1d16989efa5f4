/*
 * Wraps a native calibration container for mechanical misalignment and offers a static lookup that
 * finds it inside a general ICalibrationContainerProxy. The lookup passes the container's native
 * pointer to NativeBindings and wraps whatever pointer comes back. Dispose and equality follow the
 * same handle-based pattern as the other proxies.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class IMechanicalMisalignmentCalibrationProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;
  internal IMechanicalMisalignmentCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGIMechanicalMisalignmentCalibrationProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IMechanicalMisalignmentCalibrationProxy obj) {
    if ((object)obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~IMechanicalMisalignmentCalibrationProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IMechanicalMisalignmentCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMechanicalMisalignmentCalibrationProxy)
      equal = (swigCPtr.Handle == ((IMechanicalMisalignmentCalibrationProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Returns null when the native lookup gives a zero pointer. Otherwise the new wrapper is created
  /// with ownership false, so disposing it does not delete the native object.
  /// </summary>
  public static IMechanicalMisalignmentCalibrationProxy getMechanicalMisalignmentCalibration(ICalibrationContainerProxy iObj) {
    IntPtr p = NativeBindings.IMechanicalMisalignmentCalibrationProxy_getMechanicalMisalignmentCalibration(ICalibrationContainerProxy.getCPtr(iObj));
    IMechanicalMisalignmentCalibrationProxy ret = (p == IntPtr.Zero) ? null : new IMechanicalMisalignmentCalibrationProxy(p, false);
    // The exception check comes after wrapping, so on a native error the wrapper just made is
    // discarded and the exception propagates.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
