/*
 * Wraps a native antenna-height log record so managed code can reach it through NativeBindings.
 * The object keeps its own native pointer and passes an upcast copy to its ILogInfoProxy base.
 * getHeightConfiguration forwards to the native side and rethrows any error the native layer left
 * pending. Dispose releases native memory only when this wrapper owns it.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogAntennaHeightProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted by the upcast binding, while swigCPtr keeps the
  /// original, so each class level holds the pointer its own bindings expect.
  /// </summary>
  internal ILogAntennaHeightProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogAntennaHeightProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogAntennaHeightProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogAntennaHeightProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogAntennaHeightProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogAntennaHeightProxy swig_el = obj as ILogAntennaHeightProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  public virtual AntennaHeightConfigurationProxy getHeightConfiguration() {
    // Passing false makes the returned wrapper non-owning: disposing or finalizing it never
    // deletes the native configuration it points at.
    AntennaHeightConfigurationProxy ret = new AntennaHeightConfigurationProxy(NativeBindings.ILogAntennaHeightProxy_getHeightConfiguration(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
