/*
 * Wraps a native update message that carries one motion sensor state. The state crosses to the
 * native constructor as an int, and the int read back is converted to MotionSensorStateProxy. The
 * copy constructor duplicates another update. Every public constructor leaves the wrapper owning
 * the native object it created.
 */
using System;
using System.Runtime.InteropServices;

using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
#pragma warning disable 1591

public class InertialNavigationImuStateUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing pointer; cMemoryOwn decides whether Dispose deletes it.
  /// </summary>
  internal InertialNavigationImuStateUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(InertialNavigationImuStateUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~InertialNavigationImuStateUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_InertialNavigationImuStateUpdateProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    return obj is InertialNavigationImuStateUpdateProxy && ((InertialNavigationImuStateUpdateProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }
  
  public override int GetHashCode()
  {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The pending-exception check runs after the native constructor, so a failed creation throws
  /// instead of returning a wrapper.
  /// </summary>
  public InertialNavigationImuStateUpdateProxy(MotionSensorStateProxy imuState) : this(NativeBindings.new_InertialNavigationImuStateUpdateProxy__SWIG_0((int)imuState), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public InertialNavigationImuStateUpdateProxy(InertialNavigationImuStateUpdateProxy src) : this(NativeBindings.new_InertialNavigationImuStateUpdateProxy__SWIG_1(InertialNavigationImuStateUpdateProxy.GetCPtr(src)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public MotionSensorStateProxy getInertialNavigationImuState() {
    // Same order as the constructors: a recorded native exception replaces the returned state.
    MotionSensorStateProxy ret = (MotionSensorStateProxy)NativeBindings.InertialNavigationImuStateUpdateProxy_getInertialNavigationImuState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

#pragma warning restore 1591
}
