/*
 * Reads heading, horizontal and vertical values from a native velocity observation. It uses the
 * same scheme as IVCVObservationProxy: the IGNSSObservationProxy base gets an upcast pointer, this
 * class keeps the direct one, and each getter rethrows any exception the native call left pending.
 */
using System;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IVelocityObservationProxy : IGNSSObservationProxy {
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer and the ownership flag, while this class keeps the
  /// original cPtr for its own getters.
  /// </summary>
  internal IVelocityObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IVelocityObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IVelocityObservationProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IVelocityObservationProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing ownership before the delete and zeroing the handle after it means a repeat call
  /// deletes nothing. base.Dispose still runs on every call.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IVelocityObservationProxy(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Compares native addresses only. After Dispose every instance holds zero and equals any other
  /// disposed instance.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is IVelocityObservationProxy) {
      equal = (((IVelocityObservationProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual double getHeading() {
    double ret = NativeBindings.IVelocityObservationProxy_getHeading(swigCPtr);
    // ret is returned only if the native call recorded no error. Otherwise the pending exception
    // is taken and thrown.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getHorizontal() {
    double ret = NativeBindings.IVelocityObservationProxy_getHorizontal(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVertical() {
    double ret = NativeBindings.IVelocityObservationProxy_getVertical(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
