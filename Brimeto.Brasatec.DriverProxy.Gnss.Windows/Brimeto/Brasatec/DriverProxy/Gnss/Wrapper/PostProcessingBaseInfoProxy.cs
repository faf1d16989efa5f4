/*
 * Wraps a native record holding a list of supported satellite types and a baseline length. The
 * public constructor creates the native object and owns it. The internal constructor wraps an
 * existing pointer with a caller-chosen ownership flag. Satellite types can be read as a whole
 * vector, replaced as a whole, or added one at a time, and baseline length is a plain get and set
 * pair. Every native call is followed by a pending-exception check that rethrows on the managed
 * side.
 */
using System;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class PostProcessingBaseInfoProxy : IDisposable {
  private System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object. It is protected, so subclasses can read
  /// and clear it.
  /// </summary>
  protected bool swigCMemOwn;

  internal PostProcessingBaseInfoProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(PostProcessingBaseInfoProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PostProcessingBaseInfoProxy() {
    Dispose();
  }

  /// <summary>
  /// There is no base to dispose here. The lock, together with the clear-flag-then-zero-handle
  /// order, lets the finalizer and an explicit call both run while the native object is deleted at
  /// most once.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_PostProcessingBaseInfoProxy(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is PostProcessingBaseInfoProxy) {
      equal = (((PostProcessingBaseInfoProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Passing true makes this instance own the new native object, so Dispose deletes it. The
  /// exception check runs only after the wrapper is built.
  /// </summary>
  public PostProcessingBaseInfoProxy() : this(NativeBindings.new_PostProcessingBaseInfoProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public SatelliteTypeVector getSupportedSatelliteTypes() {
    // The vector is wrapped with ownership false, so disposing or finalizing it never deletes the
    // native storage it points to.
    SatelliteTypeVector ret = new SatelliteTypeVector(NativeBindings.PostProcessingBaseInfoProxy_getSupportedSatelliteTypes(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setSupportedSatelliteTypes(SatelliteTypeVector satelliteTypes) {
    // GetHandleRef turns a null argument into a zero handle instead of throwing.
    NativeBindings.PostProcessingBaseInfoProxy_setSupportedSatelliteTypes(swigCPtr, SatelliteTypeVector.GetHandleRef(satelliteTypes));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void add(SatelliteTypeProxy satType) {
    // The enum crosses the boundary as its int value.
    NativeBindings.PostProcessingBaseInfoProxy_add(swigCPtr, (int)satType);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void setBaselineLength(double baselineLength) {
    NativeBindings.PostProcessingBaseInfoProxy_setBaselineLength(swigCPtr, baselineLength);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public double getBaselineLength() {
    double ret = NativeBindings.PostProcessingBaseInfoProxy_getBaselineLength(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
