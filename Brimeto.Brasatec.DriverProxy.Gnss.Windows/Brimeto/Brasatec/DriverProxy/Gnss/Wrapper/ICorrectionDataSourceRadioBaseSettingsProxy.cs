/*
 * Exposes the radio base settings kind of a correction data source as a proxy that adds no native
 * calls beyond the radio settings and advanced levels it inherits. Its own handle exists so that
 * it can be deleted through its own native function.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class ICorrectionDataSourceRadioBaseSettingsProxy : ICorrectionDataSourceRadioSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base constructor receives the converted pointer while this level keeps the original, so
  /// each level in the chain calls native code with the pointer it expects.
  /// </summary>
  internal ICorrectionDataSourceRadioBaseSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceRadioBaseSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourceRadioBaseSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceRadioBaseSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_ICorrectionDataSourceRadioBaseSettingsProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is ICorrectionDataSourceRadioBaseSettingsProxy && ((ICorrectionDataSourceRadioBaseSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

}

}
