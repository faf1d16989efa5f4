/*
 * Wraps a native IRTKFeatureXFill object in a proxy derived from IRTKFeatureProxy. The proxy adds
 * no operations of its own, only lifetime and identity handling: a Dispose that respects
 * ownership, plus Equals and GetHashCode based on the native address.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKFeatureXFillProxy : IRTKFeatureProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// cPtr goes to the base after IRTKFeatureXFill_SWIGUpcast, and the unconverted pointer is kept
  /// here for delete_IRTKFeatureXFill.
  /// </summary>
  internal IRTKFeatureXFillProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTKFeatureXFill_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKFeatureXFillProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKFeatureXFillProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Ownership is cleared before the delete so that base.Dispose, which reads the same flag,
        // does not delete the object again.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKFeatureXFill(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }
  public override bool Equals(object obj) {
    bool ret = false;
    IRTKFeatureXFillProxy rhs = obj as IRTKFeatureXFillProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }
}

}
