/*
 * Middle link between the advanced proxy and the radio base and rover proxies; it holds its own
 * handle and its own native delete but no settings accessors.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class ICorrectionDataSourceRadioSettingsProxy : ICorrectionDataSourceAdvancedProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Receives a pointer already converted by the radio base or rover constructor and converts it
  /// once more for the advanced level.
  /// </summary>
  internal ICorrectionDataSourceRadioSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceRadioSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourceRadioSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceRadioSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_ICorrectionDataSourceRadioSettingsProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      // Chained last, so the advanced and root levels zero their handles too.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is ICorrectionDataSourceRadioSettingsProxy && ((ICorrectionDataSourceRadioSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

}

}
