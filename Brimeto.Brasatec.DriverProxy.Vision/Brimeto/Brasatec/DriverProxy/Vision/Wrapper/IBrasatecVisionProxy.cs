/*
 * Wraps a native vision interface object for managed callers. Each method passes the stored native
 * handle to a NativeMethods entry point and turns any pending native error into a thrown
 * exception. Returned pointers are wrapped with an ownership flag that decides whether their
 * Dispose later deletes the native object. Instances come from a raw pointer, or from
 * getBrasatecVision applied to a general interface proxy. Dispose releases this class's handle
 * before the base class's.
 */
using System;
using System.Runtime.InteropServices;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class IBrasatecVisionProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the base native type, while this class keeps the
  /// original pointer for its own native calls.
  /// </summary>
  public IBrasatecVisionProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.IBrasatecVisionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecVisionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecVisionProxy() {
    Dispose();
  }

  public override void Dispose() {
    // Locking and zeroing the handle mean that a repeated call, including the one from the
    // finalizer, skips the native delete.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_IBrasatecVisionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecVisionProxy)
      equal = (swigCPtr.Handle.ToInt64() == ((IBrasatecVisionProxy)obj).swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual CameraInformationVector listAvailableCameras() {
    CameraInformationVector ret = new CameraInformationVector(NativeMethods.IBrasatecVisionProxy_listAvailableCameras(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool hasCamera(CameraInformationProxy cameraInformation) {
    // The camera identifier crosses to the native side as its integer value.
    bool ret = NativeMethods.IBrasatecVisionProxy_hasCamera(swigCPtr, (int)cameraInformation);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual ICameraProxy getCamera(CameraInformationProxy cameraId) {
    IntPtr cPtr = NativeMethods.IBrasatecVisionProxy_getCamera(swigCPtr, (int)cameraId);
    // The camera wrapper is created without ownership, so disposing it leaves the native camera in
    // place. A null native pointer yields null.
    ICameraProxy ret = (cPtr == IntPtr.Zero) ? null : new ICameraProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual IFrameDecoderProxy CreateFrameDecoder(FrameDecoderTypeProxy type) {
    IntPtr cPtr = NativeMethods.IBrasatecVisionProxy_CreateFrameDecoder(swigCPtr, (int)type);
    // The decoder wrapper owns its native object, so disposing it deletes the native decoder.
    IFrameDecoderProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameDecoderProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public static IBrasatecVisionProxy getBrasatecVision(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeMethods.IBrasatecVisionProxy_getBrasatecVision(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // The result does not own the native object; the proxy passed in is expected to stay alive
    // while it is in use.
    IBrasatecVisionProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecVisionProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
