/*
 * Wraps a native integer sensor property on top of the sensor-property proxy base. The constructor
 * gives the base an upcast pointer from NativeBindings but keeps the original pointer for its own
 * calls, so each level holds its own handle. Dispose releases this level's native object if the
 * wrapper owns it, then runs the base Dispose. getValue reads the value through native code and
 * rethrows any pending native error.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

public class IIntegerSensorProperty : ISensorPropertyProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The upcast pointer serves the base class's calls; cPtr is kept for calls made at this level.
  /// </summary>
  internal IIntegerSensorProperty(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IIntegerSensorProperty_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToHandleRef(IIntegerSensorProperty obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IIntegerSensorProperty() {
    Dispose();
  }

  /// <summary>
  /// The ownership flag is inherited; clearing it here stops the base from deleting the same native
  /// object a second time.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IIntegerSensorProperty(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Runs inside the same lock, after this level's handle has been cleared.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if (obj == null)
      return false;
    IIntegerSensorProperty other = obj as IIntegerSensorProperty;
    // Only this level's pointer is compared, not the base's upcast pointer.
    return other != null && (long)(((IIntegerSensorProperty)obj).swigCPtr.Handle.ToInt64() - swigCPtr.Handle.ToInt64()) == 0;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getValue() {
    int ret = NativeBindings.IIntegerSensorProperty_getValue(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
