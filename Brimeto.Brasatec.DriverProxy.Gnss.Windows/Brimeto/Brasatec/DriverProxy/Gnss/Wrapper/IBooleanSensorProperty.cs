/*
 * Wraps a native sensor property that carries a boolean value, stacked on ISensorPropertyProxy
 * from the common wrapper namespace. getValue reads the value through NativeBindings and rethrows
 * any exception recorded by the native call. Dispose deletes the native object only when this
 * wrapper owns it, then lets the base release its own handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IBooleanSensorProperty : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISensorPropertyProxy {
  private HandleRef swigCPtr;

  internal IBooleanSensorProperty(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IBooleanSensorProperty_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IBooleanSensorProperty obj) {
    // Casting to object makes the null test a plain reference comparison that no overloaded ==
    // operator can change.
    return ((object)obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBooleanSensorProperty() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBooleanSensorProperty(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBooleanSensorProperty) {
      equal = (((IBooleanSensorProperty)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool getValue() {
    bool ret = NativeBindings.IBooleanSensorProperty_getValue(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
