/*
 * Wraps a native optical collimation error object as an ICollimationErrorProxy, keeping its own
 * handle next to the upcast handle held by the base class. Dispose deletes this level's native
 * object when owned and then calls base.Dispose. Equality and hashing compare handle addresses.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using TotalStationCalibration;

public class IOpticalCollimationErrorProxy : ICollimationErrorProxy {
  /// <summary>
  /// The base receives the pointer converted by the upcast call, while this class keeps the
  /// original pointer for its own native calls.
  /// </summary>
  internal IOpticalCollimationErrorProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IOpticalCollimationErrorProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IOpticalCollimationErrorProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IOpticalCollimationErrorProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IOpticalCollimationErrorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Runs after this level's handle is cleared, so the base releases its own handle second.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IOpticalCollimationErrorProxy) {
      // Two wrappers are equal when they hold the same native address, even if they are distinct
      // .NET objects.
      equal = (((IOpticalCollimationErrorProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to int; equal handles still give equal hashes, so this agrees
    // with Equals.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public static IOpticalCollimationErrorProxy getOpticalCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IOpticalCollimationErrorProxy_getOpticalCollimationError(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(iObj));
    // Returns a non-owning wrapper, or null when the native lookup yields a zero pointer; a null
    // argument reaches native as a zero handle.
    IOpticalCollimationErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new IOpticalCollimationErrorProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
