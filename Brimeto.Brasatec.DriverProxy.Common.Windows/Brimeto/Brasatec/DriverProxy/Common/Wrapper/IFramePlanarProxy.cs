/*
 * Wraps a native planar frame on top of IFramePolygonalProxy. It inherits the vertex-list
 * accessors and adds only lifetime and identity handling for its own pointer.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFramePlanarProxy : IFramePolygonalProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// The upcast goes to the polygonal base, which upcasts again to IFrameProxy, so each level
    /// stores the address for its own type.
    /// </summary>
    public IFramePlanarProxy (IntPtr cPtr, bool cMemoryOwn) : base (BrimetoBrasatecCommonPINVOKE.IFramePlanarProxy_SWIGUpcast(cPtr), cMemoryOwn) {    
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFramePlanarProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFramePlanarProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        // A zero handle means this level was already released, so a second call skips straight to
        // suppressing finalization and the base Dispose.
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFramePlanarProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      return (obj is IFramePlanarProxy) ? swigCPtr.Handle.ToInt64() == ((IFramePlanarProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

  }
}
