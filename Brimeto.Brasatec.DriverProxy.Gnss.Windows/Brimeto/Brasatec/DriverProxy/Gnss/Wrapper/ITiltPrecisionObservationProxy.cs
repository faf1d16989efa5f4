/*
 * Exposes the pitch, roll and yaw precision of a native tilt observation, built on the general
 * GNSS observation wrapper. This class keeps its own native address for its calls, while the base
 * class gets the upcast address. Disposal deletes through the derived binding and then hands over
 * to the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ITiltPrecisionObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;
  
  /// <summary>
  /// The base receives the address returned by the upcast binding, which can differ from cPtr; this
  /// class keeps cPtr for its own native calls.
  /// </summary>
  internal ITiltPrecisionObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ITiltPrecisionObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetObservationHandle(ITiltPrecisionObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }
  
  ~ITiltPrecisionObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // swigCMemOwn is inherited, so clearing it here is visible to base.Dispose, which runs
        // afterwards inside the same lock.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ITiltPrecisionObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Only another tilt observation wrapper can compare equal; a plain observation wrapper of the
    // same object fails the type test.
    if (obj is ITiltPrecisionObservationProxy) {
      System.IntPtr objPtr = ((ITiltPrecisionObservationProxy)obj).swigCPtr.Handle;
      equal = (objPtr == swigCPtr.Handle);
    } else {
        equal = false;
    }

    return equal;
  }

  public override int GetHashCode()
  {
       return (int)swigCPtr.Handle.ToInt64(); 
  }
    
  public virtual double getPitchPrecision() {
    // Each precision getter reads one value from native code and rethrows any pending exception
    // before returning it.
    double ret = App.Gnss.NativeBindings.ITiltPrecisionObservationProxy_getPitchPrecision(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getRollPrecision() {
    double ret = App.Gnss.NativeBindings.ITiltPrecisionObservationProxy_getRollPrecision(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getYawPrecision() {
    double ret = App.Gnss.NativeBindings.ITiltPrecisionObservationProxy_getYawPrecision(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
