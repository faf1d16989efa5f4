/*
 * Wraps one specific native boolean sensor property, layered on IBooleanSensorProperty the same
 * way each level keeps its own pointer while passing an upcast pointer to its base. Dispose first
 * releases this level's native object if owned, then disposes the base. The static
 * getIsCatalystReceiverProperty asks native code to convert a general sensor property into this
 * type and wraps the resulting pointer without taking ownership.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

public class IIsCatalystReceiverPropertyProxy : IBooleanSensorProperty {
  private HandleRef swigCPtr;

  internal IIsCatalystReceiverPropertyProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IIsCatalystReceiverPropertyProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToHandleRef(IIsCatalystReceiverPropertyProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IIsCatalystReceiverPropertyProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing the inherited ownership flag before base.Dispose keeps the base from deleting the
  /// native object again.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IIsCatalystReceiverPropertyProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if (obj == null)
      return false;
    IIsCatalystReceiverPropertyProxy other = obj as IIsCatalystReceiverPropertyProxy;
    // Equality uses this level's native pointer only.
    return other != null && (long)(((IIsCatalystReceiverPropertyProxy)obj).swigCPtr.Handle.ToInt64() - swigCPtr.Handle.ToInt64()) == 0;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The wrapper returned here does not own the native object, so disposing it leaves the object
  /// alive.
  /// </summary>
  public static IIsCatalystReceiverPropertyProxy getIsCatalystReceiverProperty(ISensorPropertyProxy iObj) {
    IntPtr cPtr = NativeBindings.IIsCatalystReceiverPropertyProxy_getIsCatalystReceiverProperty(ISensorPropertyProxy.getCPtr(iObj));
    // A zero pointer from native code gives null rather than a wrapper around a null handle.
    IIsCatalystReceiverPropertyProxy ret = (cPtr == IntPtr.Zero) ? null : new IIsCatalystReceiverPropertyProxy(cPtr, false);
    // Checked after the wrapper is built; if a native error is pending, it is thrown and the
    // wrapper is never returned.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
