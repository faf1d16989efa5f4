/*
 * Wraps a native frame object behind a pointer held in a HandleRef and forwards each call to a
 * P/Invoke entry point, rethrowing any exception the native side left pending. The wrapper deletes
 * the native object only when it was built with ownership set, and Dispose, which the finalizer
 * also runs, does that once and then zeroes the handle. The static getFrame* methods turn a
 * generic frame into a typed view of the same native object without owning it, while clone returns
 * a new owned copy.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IFrameProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True only while this wrapper must delete the native object; it is protected so derived
  /// wrappers can clear it before base.Dispose runs, which keeps the object from being deleted
  /// twice.
  /// </summary>
  protected bool swigCMemOwn;

  public IFrameProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef keeps this wrapper reachable during a native call, so the finalizer cannot free
    // the object mid-call.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IFrameProxy obj) {
    // A null wrapper maps to a zero handle, so static calls such as getFrameBounds(null) pass a
    // zero pointer to native code rather than throwing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IFrameProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete so that a second Dispose, from the finalizer or
          // a derived class, never deletes again.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IFrameProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IFrameProxy) {
      IntPtr cPtr = ((IFrameProxy)obj).swigCPtr.Handle;
      // This compares identity on the native pointer only: two wrappers of one native object are
      // equal, while two distinct objects with equal contents are not, which is what equals
      // compares natively.
      equal = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // Only the low 32 bits of the pointer are kept, so wrappers that are Equal share a hash, and a
    // disposed wrapper hashes to 0.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool equals(IFrameProxy frame) {
    bool ret = BrimetoBrasatecCommonPINVOKE.IFrameProxy_equals(swigCPtr, IFrameProxy.getCPtr(frame));
    // A native call may record an exception instead of throwing across the boundary, so it is
    // checked right after the call and rethrown here.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual FrameTypeProxy getFrameType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return (FrameTypeProxy)ret;
  }

  public virtual IFrameProxy clone() {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_clone(swigCPtr);
    IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameProxy(cPtr, true);
    // The owned copy is built before this check, so if an exception is pending the wrapper is
    // dropped and its finalizer later deletes the copy.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameBoundsProxy getFrameBounds(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameBounds(IFrameProxy.getCPtr(iObj));
    // The view does not own its native object, so disposing it deletes nothing, and a zero pointer
    // from native code gives null.
    IFrameBoundsProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameBoundsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameVerticalLimitsProxy getFrameVerticalLimits(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameVerticalLimits(IFrameProxy.getCPtr(iObj));
    IFrameVerticalLimitsProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameVerticalLimitsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameRectangularProxy getFrameRectangular(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameRectangular(IFrameProxy.getCPtr(iObj));
    IFrameRectangularProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameRectangularProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFramePolygonalProxy getFramePolygonal(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFramePolygonal(IFrameProxy.getCPtr(iObj));
    IFramePolygonalProxy ret = (cPtr == IntPtr.Zero) ? null : new IFramePolygonalProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFramePlanarProxy getFramePlanar(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFramePlanar(IFrameProxy.getCPtr(iObj));
    IFramePlanarProxy ret = (cPtr == IntPtr.Zero) ? null : new IFramePlanarProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameRingProxy getFrameRing(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameRing(IFrameProxy.getCPtr(iObj));
    IFrameRingProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameRingProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameFullProxy getFrameFull(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameFull(IFrameProxy.getCPtr(iObj));
    IFrameFullProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameFullProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IFrameDomeProxy getFrameDome(IFrameProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameProxy_getFrameDome(IFrameProxy.getCPtr(iObj));
    IFrameDomeProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameDomeProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
