/*
 * Wraps a native PPP feature object in a managed proxy derived from IRTKFeatureProxy and reads or
 * writes its name through native calls. The proxy keeps its own pointer while the base holds the
 * upcast one, and Dispose deletes the native object at most once before the base clears its
 * handle.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKFeaturePPPProxy : IRTKFeatureProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives cPtr after IRTKFeaturePPP_SWIGUpcast, while this class keeps the unconverted
  /// pointer for its own native calls.
  /// </summary>
  internal IRTKFeaturePPPProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTKFeaturePPP_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKFeaturePPPProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKFeaturePPPProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Clearing the shared ownership flag before the delete makes the base.Dispose call below
        // skip delete_IRTKFeature, so the object is deleted only once.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKFeaturePPP(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }
  public override bool Equals(object obj) {
    bool ret = false;
    IRTKFeaturePPPProxy rhs = obj as IRTKFeaturePPPProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }

  public virtual string getName() {
    string ret = NativeBindings.IRTKFeaturePPP_getName(swigCPtr);
    // A native error recorded during the call is rethrown here after the call returns, and the
    // fetched string is discarded.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setName(string name) {
    NativeBindings.IRTKFeaturePPP_setName(swigCPtr, name);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
