/*
 * Wraps a native panoramic capture parameter object as a subtype of ICaptureParameterProxy. The
 * constructor hands the base an upcast native pointer and keeps its own pointer for equality and
 * deletion.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class IPanoramicCaptureParameterProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  internal IPanoramicCaptureParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.IPanoramicCaptureParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // Kept apart from the base's pointer, because the upcast address passed to the base may differ
    // from cPtr.
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IPanoramicCaptureParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramicCaptureParameterProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // swigCMemOwn is the inherited field, so clearing it here is seen by base.Dispose, which
          // runs afterwards.
          swigCMemOwn = false;
          NativeMethods.delete_IPanoramicCaptureParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(Object obj) {
    if (obj == null) {
      return false;
    }
    IPanoramicCaptureParameterProxy p = obj as IPanoramicCaptureParameterProxy;
    if ((System.Object)p != null) {
	  // Compares this class's own pointer, not the upcast one held by the base.
	  return swigCPtr.Handle.ToInt64() == ((IPanoramicCaptureParameterProxy)obj).swigCPtr.Handle.ToInt64();
    }
    return false;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
}

}
