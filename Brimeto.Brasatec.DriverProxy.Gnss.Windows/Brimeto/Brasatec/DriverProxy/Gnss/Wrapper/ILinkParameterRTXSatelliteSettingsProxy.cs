/*
 * Wraps a native RTX satellite link parameter, keeping its own pointer next to the upcast pointer
 * stored by ILinkParameterProxy, with both sharing the base ownership flag.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterRTXSatelliteSettingsProxy : ILinkParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the upcast pointer and this class keeps the original, so base and derived native
  /// calls each get the address they take.
  /// </summary>
  internal ILinkParameterRTXSatelliteSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterRTXSatelliteSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILinkParameterRTXSatelliteSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterRTXSatelliteSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing the shared flag before the derived delete means base.Dispose only zeroes its handle
  /// instead of deleting again.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILinkParameterRTXSatelliteSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(Object obj) {
    if  (!(obj is ILinkParameterRTXSatelliteSettingsProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILinkParameterRTXSatelliteSettingsProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

}

}
