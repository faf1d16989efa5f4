/*
 * Wraps a native RTX-via-satellite settings object that adds no accessors of its own, keeping only
 * its typed handle, ownership-based disposal and address-based equality. Any settings it exposes
 * come through ICorrectionDataSourceProxy, which receives the upcast pointer and is disposed after
 * this level releases its own handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICorrectionDataSourceRTXViaSatelliteSettingsProxy : ICorrectionDataSourceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Keeps the raw pointer while the base holds the upcast one; cMemoryOwn decides whether Dispose
  /// deletes the native object.
  /// </summary>
  internal ICorrectionDataSourceRTXViaSatelliteSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceRTXViaSatelliteSettingsProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef HandleOf(ICorrectionDataSourceRTXViaSatelliteSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceRTXViaSatelliteSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICorrectionDataSourceRTXViaSatelliteSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool isEquals = false;
    if (obj is ICorrectionDataSourceRTXViaSatelliteSettingsProxy && ((ICorrectionDataSourceRTXViaSatelliteSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64())
      isEquals = true;
    return isEquals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
