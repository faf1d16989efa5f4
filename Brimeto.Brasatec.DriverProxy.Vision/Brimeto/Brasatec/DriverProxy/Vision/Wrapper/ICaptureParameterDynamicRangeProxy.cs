/*
 * Extends the image capture parameter wrapper with a dynamic range setting, exchanged with native
 * code as an int enum value. The base receives the pointer converted by
 * ICaptureParameterDynamicRangeProxy_SWIGUpcast, while this class keeps the original pointer for
 * its own calls. Dispose releases this level first, then calls base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class ICaptureParameterDynamicRangeProxy : IImageCaptureParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Base and derived hold different handles to the same native object; calls specific to this
  /// class must use this swigCPtr.
  /// </summary>
  public ICaptureParameterDynamicRangeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICaptureParameterDynamicRangeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterDynamicRangeProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterDynamicRangeProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // swigCMemOwn is the inherited field, so clearing it here means base.Dispose sees the
        // object as no longer owned.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICaptureParameterDynamicRangeProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    // Base disposal runs inside the same lock, after this level's handle has been zeroed.
    base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICaptureParameterDynamicRangeProxy)
        equal = (((ICaptureParameterDynamicRangeProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
      return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual DynamicRangeProxy getDynamicRange() {
    // The native int is cast directly to DynamicRangeProxy, so a value with no named member still
    // comes back as that enum.
    DynamicRangeProxy ret = (DynamicRangeProxy)NativeMethods.ICaptureParameterDynamicRangeProxy_getDynamicRange(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setDynamicRange(DynamicRangeProxy dynamicRange) {
    NativeMethods.ICaptureParameterDynamicRangeProxy_setDynamicRange(swigCPtr, (int)dynamicRange);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
