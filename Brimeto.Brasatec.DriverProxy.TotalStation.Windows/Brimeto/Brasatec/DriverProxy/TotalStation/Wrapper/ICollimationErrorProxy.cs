/*
 * Exposes a native collimation error, seen through the instrument-error base wrapper, as two angle
 * readings fetched from native code on each call. Every native call is followed by a check of the
 * pending-exception slot. An error recorded by the native side is therefore rethrown here as a
 * managed exception instead of a value being returned. getICollimationError converts an
 * instrument-error wrapper to this type through native code and returns a non-owning wrapper or
 * null.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ICollimationErrorProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy {
  /// <summary>
  /// Protected, unlike the pointer in the calibration wrapper, so derived wrappers can reach it; it
  /// becomes zero after Dispose, and later getter calls then pass a zero handle.
  /// </summary>
  protected HandleRef swigCPtr;

  internal ICollimationErrorProxy(IntPtr cPtr, bool cMemoryOwn) : base(TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICollimationErrorProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICollimationErrorProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TotalStationCalibration.NativeBindings.CSharp_delete_ICollimationErrorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Identity is the native address: two wrappers are equal when they hold the same pointer, even
  /// if they were created separately, and null or another type gives false.
  /// </summary>
  public override bool Equals(object obj) {
    bool result;
    if (obj == null) result = false;
    else result = (obj as ICollimationErrorProxy == null) ? false : ((ICollimationErrorProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
    return result;
  }

  public override int GetHashCode() {
    // On 64-bit handles the cast keeps the low 32 bits in an unchecked context, e.g. 0x100000010
    // hashes to 16, which still agrees with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getHorizontalAngle() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorProxy_getHorizontalAngle(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVerticalAngle() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorProxy_getVerticalAngle(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICollimationErrorProxy getICollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy iObj) {
    IntPtr cPtr = TotalStationCalibration.NativeBindings.CSharp_ICollimationErrorProxy_getICollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(iObj));
    ICollimationErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new ICollimationErrorProxy(cPtr, false);
    // The check runs after the wrapper is built; if an exception is pending, the wrapper is
    // dropped without deleting anything, since it does not own the native object.
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
