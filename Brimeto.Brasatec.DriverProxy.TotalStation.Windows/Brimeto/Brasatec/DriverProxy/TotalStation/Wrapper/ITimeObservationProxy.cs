/*
 * Wraps a native time observation and exposes its UTC time and tick count. The constructor passes
 * an upcast pointer to the ITSObservationProxy base and keeps the original pointer for its own
 * calls. Dispose deletes through this type's delete function and clears the inherited ownership
 * flag first, so the flag is already false when base.Dispose runs.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITimeObservationProxy : ITSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base constructor gets the base-typed pointer, while this class stores the derived one.
  /// </summary>
  internal ITimeObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ITimeObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ITimeObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITimeObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITimeObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    ITimeObservationProxy other = obj as ITimeObservationProxy;
    if (other == null)
      return false;
    return other.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual double getTimeUtc() {
    double ret = NativeBindings.CSharp_ITimeObservationProxy_getTimeUtc(swigCPtr);
    // The native error check comes after the call but before the value is returned.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual long getTickCount() {
    long ret = NativeBindings.CSharp_ITimeObservationProxy_getTickCount(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
