/*
 * Wraps a native container of GNSS observations. It can be built from an observation vector,
 * empty, or as a copy of another container. Each of these constructors creates a native object
 * that this wrapper owns. Reading the observations returns a new vector wrapper that also owns its
 * native object.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class GNSSObservationContainerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal GNSSObservationContainerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(GNSSObservationContainerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~GNSSObservationContainerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_GNSSObservationContainerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is GNSSObservationContainerProxy)
      equal = (((GNSSObservationContainerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Only the vector's native handle is passed; whether the native side copies or shares the
  /// observations is decided there.
  /// </summary>
  public GNSSObservationContainerProxy(IGNSSObservationVector observations) : this(NativeBindings.new_GNSSObservationContainerProxy__SWIG_0(IGNSSObservationVector.getCPtr(observations)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public GNSSObservationContainerProxy() : this(NativeBindings.new_GNSSObservationContainerProxy__SWIG_1(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The returned vector is marked as owned, so the caller is responsible for disposing it. Each
  /// call yields a separate wrapper.
  /// </summary>
  public IGNSSObservationVector getObservations() {
    IGNSSObservationVector ret = new IGNSSObservationVector(NativeBindings.GNSSObservationContainerProxy_getObservations(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// A null copyMe is passed to native code as a zero handle.
  /// </summary>
  public GNSSObservationContainerProxy(GNSSObservationContainerProxy copyMe) : this(NativeBindings.new_GNSSObservationContainerProxy__SWIG_2(GNSSObservationContainerProxy.GetCPtr(copyMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
