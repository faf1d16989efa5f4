/*
 * Wraps a native log-info entry that carries an interval, adding a read-only interval query to
 * ILogInfoProxy. ILogInfoProxy.getLogInterval creates instances without ownership, so disposing
 * one leaves the native object alone.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogIntervalProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Same two-pointer setup as the other derived wrappers: the base gets the upcast pointer and
  /// this class keeps the original one.
  /// </summary>
  internal ILogIntervalProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogIntervalProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogIntervalProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogIntervalProxy() {
      Dispose();
  }

  /// <summary>
  /// Deletes via this class's pointer when owning, then lets base.Dispose see the cleared flag and
  /// only zero its handle.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogIntervalProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Compares the derived pointer, so equality holds only against another ILogIntervalProxy.
  /// </summary>
  public override bool Equals(object obj) {
    return obj is ILogIntervalProxy && swigCPtr.Handle.ToInt64() == ((ILogIntervalProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// No setter exists here. Writing an interval goes through ILogIntervalParameterProxy.
  /// </summary>
  public virtual double getInterval() {
    double ret = NativeBindings.ILogIntervalProxy_getInterval(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
