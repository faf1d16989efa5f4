/*
 * Wraps a native user-identification feature in a proxy derived from IRTKFeatureProxy and passes
 * the user ID to and from native code as a string. Proxies handed out by
 * IRTKFeatureProxy.getRTKFeatureUserIdentification are made without ownership.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKFeatureUserIdentificationProxy : IRTKFeatureProxy {
  private HandleRef swigCPtr;

  internal IRTKFeatureUserIdentificationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTKFeatureUserIdentification_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKFeatureUserIdentificationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKFeatureUserIdentificationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // The flag is the base's protected field, and turning it off first stops base.Dispose from
        // deleting the same object again through delete_IRTKFeature.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKFeatureUserIdentification(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }
  public override bool Equals(object obj) {
    bool ret = false;
    // A plain IRTKFeatureProxy fails this cast and compares unequal, even if its address matches.
    IRTKFeatureUserIdentificationProxy rhs = obj as IRTKFeatureUserIdentificationProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }

  public virtual string getUserId() {
    string ret = NativeBindings.IRTKFeatureUserIdentification_getUserId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setUserId(string userId) {
    NativeBindings.IRTKFeatureUserIdentification_setUserId(swigCPtr, userId);
    // A native error raised by the setter is rethrown here.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
