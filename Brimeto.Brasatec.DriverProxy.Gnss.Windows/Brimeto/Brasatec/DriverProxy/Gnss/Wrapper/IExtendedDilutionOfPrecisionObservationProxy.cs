/*
 * Extends the dilution-of-precision wrapper with time and geometric values read from the native
 * object. Three pointers describe one native object: this class's own, the upcast one given to
 * IDilutionOfPrecisionObservationProxy, and that class's further upcast to its base. Dispose
 * deletes the native object through this type's destructor when owned, then calls the parent
 * Dispose. The parent finds ownership already cleared, so it only resets its handle before
 * continuing up the chain.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IExtendedDilutionOfPrecisionObservationProxy : IDilutionOfPrecisionObservationProxy {
  /// <summary>
  /// Hides the parent's private field of the same name; each level keeps a pointer typed for its
  /// own native calls.
  /// </summary>
  private HandleRef swigCPtr;

  internal IExtendedDilutionOfPrecisionObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IExtendedDilutionOfPrecisionObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IExtendedDilutionOfPrecisionObservationProxy obj) {
    return (obj != null) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
  }

  ~IExtendedDilutionOfPrecisionObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IExtendedDilutionOfPrecisionObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IExtendedDilutionOfPrecisionObservationProxy) {
      equal = (((IExtendedDilutionOfPrecisionObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getTDOP() {
    double ret = NativeBindings.IExtendedDilutionOfPrecisionObservationProxy_getTDOP(swigCPtr);
    // Any native error pending after the call is thrown before the value is returned.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getGDOP() {
    double ret = NativeBindings.IExtendedDilutionOfPrecisionObservationProxy_getGDOP(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
