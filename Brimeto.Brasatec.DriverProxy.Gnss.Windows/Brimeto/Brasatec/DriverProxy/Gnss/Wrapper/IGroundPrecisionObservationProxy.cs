/*
 * Wraps a native ground precision observation with no extra accessors. On top of
 * IPrecisionObservationProxy it handles only native ownership, disposal and pointer-based
 * identity.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IGroundPrecisionObservationProxy : IPrecisionObservationProxy {
  private HandleRef swigCPtr;

  internal IGroundPrecisionObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IGroundPrecisionObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IGroundPrecisionObservationProxy obj) {
    // A null proxy maps to a zero handle, so callers can pass null on to native code without a
    // check of their own.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGroundPrecisionObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IGroundPrecisionObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Finalization is suppressed whether or not a native object was freed, since this layer's
      // cleanup is already done by this point.
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IGroundPrecisionObservationProxy)) {
          equal = (((IGroundPrecisionObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode

}

}
