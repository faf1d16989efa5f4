/*
 * Wraps a native image-update event that carries one captured image. The public constructor builds
 * a new owned native event from an IImageCaptureProxy. getImage returns that image as a non-owning
 * wrapper, so disposing the result leaves the native image in place. Disposing the event deletes
 * the native event only when the wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ImageUpdateEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ImageUpdateEventProxy(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ImageUpdateEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ImageUpdateEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ImageUpdateEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) { 
    return ((obj as ImageUpdateEventProxy) != null) && (swigCPtr.Handle == ((ImageUpdateEventProxy) obj).swigCPtr.Handle); 
  } 

  public override int GetHashCode() { 
    return unchecked((int)(long)swigCPtr.Handle); 
  }

  /// <summary>
  /// A null image is passed as a zero pointer through getCPtr; a native failure throws after the
  /// owning wrapper already exists.
  /// </summary>
  public ImageUpdateEventProxy(IImageCaptureProxy image) : this(global::CameraFeatures.NativeMethods.new_ImageUpdateEventProxy(IImageCaptureProxy.getCPtr(image)), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public IImageCaptureProxy getImage() {
    // Created with cMemoryOwn false, so disposing the result never deletes the image through this
    // wrapper.
    IImageCaptureProxy ret = new IImageCaptureProxy(global::CameraFeatures.NativeMethods.ImageUpdateEventProxy_getImage(swigCPtr), false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
