/*
 * Holds a handle to a native positioning parameter, exposes its type, and offers static methods
 * that return the motion-state or rate view of a given parameter. swigCMemOwn records whether this
 * wrapper must delete the native object. Dispose deletes it at most once, whether it is called
 * directly or from the finalizer, and the lock keeps the two paths from running it at the same
 * time.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IPositioningParameterProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IPositioningParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, which is what the static methods pass to native code for
  /// a null argument.
  /// </summary>
  internal static HandleRef GetHandleRef(IPositioningParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositioningParameterProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IPositioningParameter(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is IPositioningParameterProxy) {
      IPositioningParameterProxy mObj = (IPositioningParameterProxy)obj;
      // Equality is identity of the native address, so two wrappers around the same native
      // parameter compare equal.
      equal = mObj.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    }
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to int, and equal handles always give equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual PositioningParameterTypeProxy getType() {
    int ret = NativeBindings.IPositioningParameter_getType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (PositioningParameterTypeProxy)ret;
  }

  public static IPositioningParameterMotionStateProxy getPositioningParameterMotionState(IPositioningParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.IPositioningParameter_getPositioningParameterMotionState(IPositioningParameterProxy.GetHandleRef(iObj));
    // A zero pointer from native code becomes null. The wrapper is made with cMemoryOwn false, so
    // disposing it never deletes the native object.
    IPositioningParameterMotionStateProxy ret = (cPtr == IntPtr.Zero) ? null : new IPositioningParameterMotionStateProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IPositioningParameterRateProxy getPositioningParameterRate(IPositioningParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.IPositioningParameter_getPositioningParameterRate(IPositioningParameterProxy.GetHandleRef(iObj));
    IPositioningParameterRateProxy ret = (cPtr == IntPtr.Zero) ? null : new IPositioningParameterRateProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
