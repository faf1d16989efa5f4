/*
 * Wraps a native frame parameter, panoramic through its base, that lists frame types, creates
 * frames, and gets or sets the current and default frame. Ownership differs by method.
 * listAllFrameTypes and createFrame return wrappers built with ownership true, so disposing them
 * frees native memory. getFrame and getDefaultFrame wrap pointers they do not own, and a zero
 * native pointer becomes null. Construction, disposal and error checks follow the other capture
 * parameter wrappers, with the base given the upcast pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class ICaptureParameterFrameProxy : IPanoramicCaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterFrameProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICaptureParameterFrameProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterFrameProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterFrameProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICaptureParameterFrameProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICaptureParameterFrameProxy)
        equal = (((ICaptureParameterFrameProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
      return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual FrameTypeVector listAllFrameTypes() {
    // The vector wrapper owns the returned native list and releases it on Dispose or finalization.
    FrameTypeVector ret = new FrameTypeVector(NativeMethods.ICaptureParameterFrameProxy_listAllFrameTypes(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy createFrame(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy frameType) {
    // The frame type crosses to native code as its int value.
    IntPtr cPtr = NativeMethods.ICaptureParameterFrameProxy_createFrame(swigCPtr, (int)frameType);
    // Ownership true: this wrapper releases the new native frame through Dispose or its finalizer.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy getFrame() {
    IntPtr cPtr = NativeMethods.ICaptureParameterFrameProxy_getFrame(swigCPtr);
    // Ownership false: the native parameter keeps the frame, so disposing this wrapper does not
    // delete it.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setFrame(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy frame) {
    // getCPtr maps a null frame to a zero handle, so null is forwarded to native code as a null
    // pointer instead of failing here.
    NativeMethods.ICaptureParameterFrameProxy_setFrame(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy.getCPtr(frame));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy getDefaultFrame() {
    IntPtr cPtr = NativeMethods.ICaptureParameterFrameProxy_getDefaultFrame(swigCPtr);
    // Not owned, like getFrame; a zero pointer gives null.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
