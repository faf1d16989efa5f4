/*
 * Wraps a native feature object in a disposable proxy that holds the ownership flag its subclasses
 * share. The static getters turn a base proxy into a PPP or user-identification view by asking the
 * native side for the matching pointer. Each native call is followed by a check of
 * NativeBindings.PendingException, so a native error surfaces as a managed exception.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKFeatureProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Subclasses clear this flag in their own Dispose before calling base.Dispose, which stops this
  /// class from deleting an object that was already deleted as the derived type.
  /// </summary>
  protected bool swigCMemOwn;

  internal IRTKFeatureProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKFeatureProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKFeatureProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKFeature(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }
  /// <summary>
  /// Equality is by native address, so two proxies made separately for the same pointer compare
  /// equal. GetHashCode truncates that address to int so that it stays consistent with Equals.
  /// </summary>
  public override bool Equals(object obj) {
    bool ret = false;
    IRTKFeatureProxy rhs = obj as IRTKFeatureProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }

  public virtual RTKFeatureTypeProxy getType() {
    int ret = NativeBindings.IRTKFeature_getType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (RTKFeatureTypeProxy)ret;
  }

  public static IRTKFeatureUserIdentificationProxy getRTKFeatureUserIdentification(IRTKFeatureProxy iObj) {
    IntPtr cPtr = NativeBindings.IRTKFeature_getRTKFeatureUserIdentification(IRTKFeatureProxy.GetHandle(iObj));
    // A zero pointer yields null. The view is made with cMemoryOwn false, so disposing it never
    // deletes the native object.
    IRTKFeatureUserIdentificationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKFeatureUserIdentificationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRTKFeaturePPPProxy getRTKFeaturePPP(IRTKFeatureProxy iObj) {
    IntPtr cPtr = NativeBindings.IRTKFeature_getRTKFeaturePPP(IRTKFeatureProxy.GetHandle(iObj));
    IRTKFeaturePPPProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKFeaturePPPProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
