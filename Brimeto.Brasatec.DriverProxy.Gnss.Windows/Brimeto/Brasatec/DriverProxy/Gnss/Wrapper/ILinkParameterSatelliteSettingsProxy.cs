/*
 * Satellite-settings link parameter wrapper that adds nothing beyond the shared handle, equality
 * and disposal chain of ILinkParameterProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterSatelliteSettingsProxy : ILinkParameterProxy {
  private HandleRef swigCPtr;

  internal ILinkParameterSatelliteSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterSatelliteSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null gives a zero handle, the same as the base GetCPtr.
  /// </summary>
  internal static HandleRef GetCPtr(ILinkParameterSatelliteSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterSatelliteSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Everything, including base.Dispose, runs under the lock, so the derived delete and the base
  /// handle reset are one step for threads locking this wrapper.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILinkParameterSatelliteSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Compares the derived pointers, not the upcast pointer stored in the base.
  /// </summary>
  public override bool Equals(Object obj) {
    if  (!(obj is ILinkParameterSatelliteSettingsProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILinkParameterSatelliteSettingsProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

}

}
