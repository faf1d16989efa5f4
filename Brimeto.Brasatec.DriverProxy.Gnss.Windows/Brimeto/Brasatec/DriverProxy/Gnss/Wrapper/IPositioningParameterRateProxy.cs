/*
 * Wraps a native rate positioning parameter so managed code can read and set the position rate and
 * list the rates the native side supports. It follows the same layout as the motion-state wrapper:
 * its own swigCPtr drives the rate calls, while the base class keeps the upcast handle and the
 * ownership flag.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IPositioningParameterRateProxy : IPositioningParameterProxy {
  private HandleRef swigCPtr;

  internal IPositioningParameterRateProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IPositioningParameterRate_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IPositioningParameterRateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositioningParameterRateProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IPositioningParameterRate(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is IPositioningParameterRateProxy) {
      IPositioningParameterRateProxy mObj = (IPositioningParameterRateProxy)obj;
      equal = mObj.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual PositionRateProxy getRate() {
    // The native rate arrives as an int and is cast to PositionRateProxy without a range check, so
    // an unknown value yields an unnamed enum value.
    int ret = NativeBindings.IPositioningParameterRate_getRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (PositionRateProxy)ret;
  }

  public virtual void setRate(PositionRateProxy rate) {
    NativeBindings.IPositioningParameterRate_setRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual PositioningRateVector listSupportedPositionRates() {
    // The returned vector is created with ownership true, so it deletes that native object when it
    // is disposed or finalized. The exception check runs after the wrapping.
    PositioningRateVector ret = new PositioningRateVector(NativeBindings.IPositioningParameterRate_listSupportedPositionRates(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
