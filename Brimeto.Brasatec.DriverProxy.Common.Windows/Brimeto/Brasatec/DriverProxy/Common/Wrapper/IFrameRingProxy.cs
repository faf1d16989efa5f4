/*
 * Typed ring frame wrapper that exposes start and stop vertical angles, lower and upper corner
 * angles and an inner vertex list, each read or written by one native call followed by a pending
 * exception check. Construction and disposal follow the same two-pointer scheme as the rectangular
 * wrapper: the base holds the upcast pointer, this class holds the original, and the first Dispose
 * to delete clears ownership for the rest.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IFrameRingProxy : IFrameProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The ownership flag passed here governs both pointers, since swigCMemOwn lives in the base.
  /// </summary>
  public IFrameRingProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IFrameRingProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IFrameRingProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // While ownership is set this deletes through the ring type, and base.Dispose then finds
          // ownership cleared and only resets its handle.
          BrimetoBrasatecCommonPINVOKE.delete_IFrameRingProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IFrameRingProxy) {
      IntPtr cPtr = ((IFrameRingProxy)obj).swigCPtr.Handle;
      // This compares the class's original pointer, not the upcast one, and only against other
      // ring wrappers, so a plain IFrameProxy for the same object is never equal here.
      equal = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getStartVerticalAngle() {
    double ret = BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_getStartVerticalAngle(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setStartVerticalAngle(double startVerticalAngle) {
    BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_setStartVerticalAngle(swigCPtr, startVerticalAngle);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual double getStopVerticalAngle() {
    double ret = BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_getStopVerticalAngle(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setStopVerticalAngle(double stopVerticalAngle) {
    BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_setStopVerticalAngle(swigCPtr, stopVerticalAngle);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }


  public virtual HaVaAnglesProxy getLowerHaVaAngle() {
    // Unlike the rectangular corners, the returned angles are owned, so the caller's wrapper
    // deletes its native value on Dispose or finalization.
    HaVaAnglesProxy ret = new HaVaAnglesProxy(BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_getLowerHaVaAngle(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setLowerHaVaAngle(HaVaAnglesProxy lowerHaVaAngle) {
    // A null argument becomes a zero pointer through getCPtr before the native call.
    BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_setLowerHaVaAngle(swigCPtr, HaVaAnglesProxy.getCPtr(lowerHaVaAngle));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual HaVaAnglesProxy getUpperHaVaAngle() {
    HaVaAnglesProxy ret = new HaVaAnglesProxy(BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_getUpperHaVaAngle(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setUpperHaVaAngle(HaVaAnglesProxy upperHaVaAngle) {
    BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_setUpperHaVaAngle(swigCPtr, HaVaAnglesProxy.getCPtr(upperHaVaAngle));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual HaVaAnglesVector getInnerVertexList() {
    // The vector wrapper is owned as well, so it must be disposed or left to its finalizer to free
    // the native list.
    HaVaAnglesVector ret = new HaVaAnglesVector(BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_getInnerVertexList(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setInnerVertexList(HaVaAnglesVector innerVertexList) {
    BrimetoBrasatecCommonPINVOKE.IFrameRingProxy_setInnerVertexList(swigCPtr, HaVaAnglesVector.getCPtr(innerVertexList));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
