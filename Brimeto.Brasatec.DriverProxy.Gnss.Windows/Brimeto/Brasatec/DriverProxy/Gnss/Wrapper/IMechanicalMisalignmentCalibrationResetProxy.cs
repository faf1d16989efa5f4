/*
 * Wraps the native reset counterpart of the mechanical misalignment calibration, reached through
 * the static getMechanicalMisalignmentCalibrationReset lookup on a general
 * ICalibrationContainerProxy. The lookup turns the container into its native pointer, calls
 * NativeBindings, and wraps the result without taking ownership. Dispose deletes the native object
 * only when the wrapper was built as owner.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class IMechanicalMisalignmentCalibrationResetProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;
  internal IMechanicalMisalignmentCalibrationResetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGIMechanicalMisalignmentCalibrationResetProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IMechanicalMisalignmentCalibrationResetProxy obj) {
    // A null argument maps to a zero HandleRef rather than throwing.
    if ((object)obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~IMechanicalMisalignmentCalibrationResetProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        // Non-owning wrappers skip the delete but still clear their handle below.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IMechanicalMisalignmentCalibrationResetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMechanicalMisalignmentCalibrationResetProxy)
      equal = (swigCPtr.Handle == ((IMechanicalMisalignmentCalibrationResetProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IMechanicalMisalignmentCalibrationResetProxy getMechanicalMisalignmentCalibrationReset(ICalibrationContainerProxy iObj) {
    IntPtr p = NativeBindings.IMechanicalMisalignmentCalibrationResetProxy_getMechanicalMisalignmentCalibrationReset(ICalibrationContainerProxy.getCPtr(iObj));
    // A zero pointer from the native lookup gives null; any other pointer gives a non-owning
    // wrapper.
    IMechanicalMisalignmentCalibrationResetProxy ret = (p == IntPtr.Zero) ? null : new IMechanicalMisalignmentCalibrationResetProxy(p, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
