/*
 * Extends the video capture parameter wrapper with a maximum frame rate. It lists supported rates,
 * tests a single rate, and reads or writes the maximum. FrameRateProxy values cross to native code
 * as ints, and the list comes back as an owned FrameRateVector. The base gets the upcast pointer,
 * and Dispose deletes only an owned object before calling base.Dispose. A pending ErrorState is
 * thrown after every native call.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class ICaptureParameterFrameRateMaximumProxy : IVideoCaptureParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base keeps the upcast handle; this class keeps the original for its own native calls.
  /// </summary>
  public ICaptureParameterFrameRateMaximumProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICaptureParameterFrameRateMaximumProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterFrameRateMaximumProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterFrameRateMaximumProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Runs only while owned; swigCMemOwn is cleared first so neither a repeat Dispose nor
          // the base deletes it again.
          NativeMethods.delete_ICaptureParameterFrameRateMaximumProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICaptureParameterFrameRateMaximumProxy)
        equal = (((ICaptureParameterFrameRateMaximumProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
      return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual FrameRateVector listSupportedFrameRates() {
    // Built with ownership true, so the returned vector frees the native list when disposed.
    FrameRateVector ret = new FrameRateVector(NativeMethods.ICaptureParameterFrameRateMaximumProxy_listSupportedFrameRates(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(FrameRateProxy frameRate) {
    // Lets callers check a rate before setFrameRateMaximum, which does no managed check of its
    // own.
    bool ret = NativeMethods.ICaptureParameterFrameRateMaximumProxy_isSupported(swigCPtr, (int)frameRate);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual FrameRateProxy getFrameRateMaximum() {
    // The native int is cast straight to FrameRateProxy, so an unnamed value comes back unchanged
    // as that enum.
    FrameRateProxy ret = (FrameRateProxy)NativeMethods.ICaptureParameterFrameRateMaximumProxy_getFrameRateMaximum(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setFrameRateMaximum(FrameRateProxy frameRate) {
    NativeMethods.ICaptureParameterFrameRateMaximumProxy_setFrameRateMaximum(swigCPtr, (int)frameRate);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
