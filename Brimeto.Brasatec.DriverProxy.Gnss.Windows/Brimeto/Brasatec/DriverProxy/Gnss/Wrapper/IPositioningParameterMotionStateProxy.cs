/*
 * Wraps a native motion-state positioning parameter so managed code can read, set and list its
 * motion states through NativeBindings. Each object keeps two handles: its own swigCPtr for the
 * motion-state calls, and the base class handle, built from the upcast pointer, for the shared
 * parameter calls. Every native call here is followed by a pending-exception check that rethrows a
 * captured native error in managed code.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IPositioningParameterMotionStateProxy : IPositioningParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer and the ownership flag, so swigCMemOwn is stored only in
  /// the base class and is read here in Dispose.
  /// </summary>
  internal IPositioningParameterMotionStateProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IPositioningParameterMotionState_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IPositioningParameterMotionStateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositioningParameterMotionStateProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Setting swigCMemOwn to false before base.Dispose runs stops the base from deleting the
      // same native object a second time.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IPositioningParameterMotionState(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is IPositioningParameterMotionStateProxy) {
      IPositioningParameterMotionStateProxy mObj = (IPositioningParameterMotionStateProxy)obj;
      equal = mObj.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual MotionStateProxy getState() {
    int ret = NativeBindings.IPositioningParameterMotionState_getState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MotionStateProxy)ret;
  }

  public virtual void setState(MotionStateProxy state) {
    NativeBindings.IPositioningParameterMotionState_setState(swigCPtr, (int)state);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual MotionStateVector listSupportedMotionStates() {
    MotionStateVector ret = new MotionStateVector(NativeBindings.IPositioningParameterMotionState_listSupportedMotionStates(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
