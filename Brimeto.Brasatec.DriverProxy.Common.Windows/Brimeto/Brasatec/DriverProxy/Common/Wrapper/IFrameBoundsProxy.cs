/*
 * Owns or borrows a native frame-bounds object through a HandleRef and forwards its three queries
 * to native calls. After each call, any exception the native side left pending is turned into a
 * managed throw. The ownership flag decides whether Dispose, called directly or from the
 * finalizer, deletes the native object.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFrameBoundsProxy : IDisposable {
    private HandleRef swigCPtr;
    /// <summary>
    /// True only while this wrapper must delete the native object; it is cleared before the delete
    /// so a repeated Dispose cannot free the object twice.
    /// </summary>
    protected bool swigCMemOwn;
    
    public IFrameBoundsProxy(IntPtr cPtr, bool cMemoryOwn) {
      swigCMemOwn = cMemoryOwn;
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFrameBoundsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFrameBoundsProxy() {
      Dispose();
    }

    public virtual void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFrameBoundsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
    }

    public override bool Equals(object obj) {
      return (obj is IFrameBoundsProxy) ? swigCPtr.Handle.ToInt64() == ((IFrameBoundsProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      // Truncates the 64-bit address to an int, so distinct addresses can share a hash, but
      // wrappers that are equal by address always share one.
      return (int)swigCPtr.Handle.ToInt64();
    }

    public virtual IFrameRectangularProxy getBoundingFrame() {
      IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IFrameBoundsProxy_getBoundingFrame(swigCPtr);
      // Wrapped without ownership, so disposing the returned frame leaves the native frame in
      // place; a zero pointer gives null rather than an empty wrapper.
      IFrameRectangularProxy ret = (cPtr == IntPtr.Zero) ? null : new IFrameRectangularProxy(cPtr, false);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    public virtual double getHorizontalSpan() {
      double ret = BrimetoBrasatecCommonPINVOKE.IFrameBoundsProxy_getHorizontalSpan(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    public virtual double getVerticalSpan() {
      double ret = BrimetoBrasatecCommonPINVOKE.IFrameBoundsProxy_getVerticalSpan(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }
  }
}
