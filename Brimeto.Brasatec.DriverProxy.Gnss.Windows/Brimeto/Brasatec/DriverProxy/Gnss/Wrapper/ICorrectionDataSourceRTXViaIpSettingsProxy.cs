/*
 * Wraps a native RTX-over-IP settings object, adding RTX stream selection on top of the server
 * address, port and listener methods it inherits from ICorrectionDataSourceTCPSettingsProxy.
 * Handles, disposal and error rethrowing follow the same pattern as its parent. Dispose chains
 * through the TCP level before reaching ICorrectionDataSourceProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICorrectionDataSourceRTXViaIpSettingsProxy : ICorrectionDataSourceTCPSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the pointer upcast to the TCP settings type, so each inheritance level holds its
  /// own handle to the one native object.
  /// </summary>
  internal ICorrectionDataSourceRTXViaIpSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceRTXViaIpSettingsProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef HandleOf(ICorrectionDataSourceRTXViaIpSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceRTXViaIpSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICorrectionDataSourceRTXViaIpSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool isEquals = false;
    if (obj is ICorrectionDataSourceRTXViaIpSettingsProxy && ((ICorrectionDataSourceRTXViaIpSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64())
      isEquals = true;
    return isEquals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual RTXDataStreamVector listSupportedRTXDataStreams() {
    // The vector proxy is created with ownership set to true, so it, not this settings object, is
    // responsible for deleting the returned native collection.
    RTXDataStreamVector ret = new RTXDataStreamVector(NativeBindings.ICorrectionDataSourceRTXViaIpSettingsProxy_listSupportedRTXDataStreams(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual RTXDataStreamProxy getStream() {
    // Uses an unchecked int-to-enum cast, as the other enum getters do, so out-of-range native
    // values pass through.
    int ret = NativeBindings.ICorrectionDataSourceRTXViaIpSettingsProxy_getStream(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (RTXDataStreamProxy)ret;
  }

  public virtual void setStream(RTXDataStreamProxy stream) {
    NativeBindings.ICorrectionDataSourceRTXViaIpSettingsProxy_setStream(swigCPtr, (int)stream);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
