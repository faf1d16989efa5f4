/*
 * Wraps a native tracker collimation error on top of ICollimationErrorProxy, with the same split
 * between base-typed and derived pointers as the other wrappers. The static
 * getTrackerCollimationError converts a general instrument error into this type through a native
 * call. A zero result becomes null, and a non-zero result is wrapped without ownership, so
 * disposing that wrapper does not delete the native object.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITrackerCollimationErrorProxy : ICollimationErrorProxy {
  private HandleRef swigCPtr;

  internal ITrackerCollimationErrorProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ITrackerCollimationErrorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ITrackerCollimationErrorProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITrackerCollimationErrorProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // The ownership flag is inherited and cleared here before the native delete, so it is
        // already false when base.Dispose runs.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITrackerCollimationErrorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    ITrackerCollimationErrorProxy other = obj as ITrackerCollimationErrorProxy;
    if (other == null)
      return false;
    return other.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  public static ITrackerCollimationErrorProxy getTrackerCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_ITrackerCollimationErrorProxy_getTrackerCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(iObj));
    // Ownership false: the native object stays alive after this wrapper is disposed. A zero
    // pointer, for example when the conversion does not apply, gives null.
    ITrackerCollimationErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new ITrackerCollimationErrorProxy(cPtr, false);
    // The native error check comes after wrapping, so on a native error the wrapper is dropped and
    // the exception is thrown instead.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
