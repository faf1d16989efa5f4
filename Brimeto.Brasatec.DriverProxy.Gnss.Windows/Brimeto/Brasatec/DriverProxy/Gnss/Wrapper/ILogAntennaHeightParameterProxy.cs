/*
 * Wraps a native log parameter holding an antenna height configuration, read back as a non-owning
 * wrapper and written by passing another wrapper's handle. When owned, disposal deletes the native
 * object and then chains to ILogParameterProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILogAntennaHeightParameterProxy : ILogParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Ownership is stored in the shared base flag, which Dispose clears before the base runs.
  /// </summary>
  internal ILogAntennaHeightParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogAntennaHeightParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILogAntennaHeightParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogAntennaHeightParameterProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILogAntennaHeightParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(Object obj) {
    if  (!(obj is ILogAntennaHeightParameterProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILogAntennaHeightParameterProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The result is built with ownership false, so disposing it leaves the native configuration
  /// alive, and a zero pointer gives null. If native code flagged an error, the wrapper is built
  /// first and dropped when the exception is thrown.
  /// </summary>
  public virtual AntennaHeightConfigurationProxy getHeightConfiguration() {
    IntPtr cPtr = NativeBindings.ILogAntennaHeightParameterProxy_getHeightConfiguration(swigCPtr);
    AntennaHeightConfigurationProxy ret = (cPtr == IntPtr.Zero) ? null : new AntennaHeightConfigurationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Only the handle from GetHandle crosses to native code; any error recorded there is rethrown
  /// after the call.
  /// </summary>
  public virtual void setHeightConfiguration(AntennaHeightConfigurationProxy heightConfiguration) {
    App.Gnss.NativeBindings.ILogAntennaHeightParameterProxy_setHeightConfiguration(swigCPtr, AntennaHeightConfigurationProxy.GetHandle(heightConfiguration));
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
