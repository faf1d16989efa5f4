/*
 * Wraps a native log-interval parameter, a kind of ILogParameterProxy, with a double interval that
 * can be read and written. The object keeps two pointers, its own typed one and the upcast one
 * held by the base, and disposal runs through both in order.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogIntervalParameterProxy : ILogParameterProxy {
  /// <summary>
  /// Pointer typed for this class. The base holds the upcast pointer, whose value may differ.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted by the native upcast, while this class keeps the
  /// original for its own calls.
  /// </summary>
  internal ILogIntervalParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogIntervalParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogIntervalParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogIntervalParameterProxy() {
      Dispose();
  }

  /// <summary>
  /// Trace for an owning wrapper: this method deletes through the derived pointer and clears the
  /// shared swigCMemOwn. base.Dispose then finds the flag false and only zeroes its own handle, so
  /// the native object is deleted exactly once.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogIntervalParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return obj is ILogIntervalParameterProxy && swigCPtr.Handle.ToInt64() == ((ILogIntervalParameterProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public virtual double getInterval() {
    double ret = NativeBindings.ILogIntervalParameterProxy_getInterval(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Any error recorded by the native setter is thrown here, after the call.
  /// </summary>
  public virtual void setInterval(double interval) {
    NativeBindings.ILogIntervalParameterProxy_setInterval(swigCPtr, interval);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }
}

}
