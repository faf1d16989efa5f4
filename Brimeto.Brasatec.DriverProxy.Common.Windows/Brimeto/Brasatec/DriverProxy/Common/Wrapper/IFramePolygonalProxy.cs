/*
 * Wraps a native polygonal frame on top of IFrameProxy and exposes its vertex list as a
 * HaVaAnglesVector for reading and writing. Reading hands back a new vector that the caller owns,
 * and writing passes the caller's vector by handle. Both calls raise any pending native exception
 * before returning.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFramePolygonalProxy : IFrameProxy {
    private HandleRef swigCPtr;

    public IFramePolygonalProxy (IntPtr cPtr, bool cMemoryOwn) : base (BrimetoBrasatecCommonPINVOKE.IFramePolygonalProxy_SWIGUpcast(cPtr), cMemoryOwn) {    
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFramePolygonalProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFramePolygonalProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFramePolygonalProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      return (obj is IFramePolygonalProxy) ? swigCPtr.Handle.ToInt64() == ((IFramePolygonalProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

    public virtual HaVaAnglesVector getVertexList() {
      // The vector is wrapped with ownership, so the caller must dispose it, or leave that to the
      // finalizer, to free the native vector.
      HaVaAnglesVector ret = new HaVaAnglesVector(BrimetoBrasatecCommonPINVOKE.IFramePolygonalProxy_getVertexList(swigCPtr), true);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    public virtual void setVertexList(HaVaAnglesVector vertexList) {
      // A null vertexList reaches the native setter as a zero pointer, because getCPtr maps null
      // to an empty handle.
      BrimetoBrasatecCommonPINVOKE.IFramePolygonalProxy_setVertexList(swigCPtr, HaVaAnglesVector.getCPtr(vertexList));
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }
  }
}
