/*
 * Adds get and set of the base station index to the radio settings chain, each done as a single
 * native call followed by a pending-exception check. Construction and disposal chain through the
 * radio settings and advanced levels down to the root proxy.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class ICorrectionDataSourceRadioRoverSettingsProxy : ICorrectionDataSourceRadioSettingsProxy {
  private HandleRef swigCPtr;

  internal ICorrectionDataSourceRadioRoverSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceRadioRoverSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourceRadioRoverSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceRadioRoverSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes through the rover-specific native function and clears swigCMemOwn first, so the
  /// base.Dispose calls down the chain skip their own deletes.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_ICorrectionDataSourceRadioRoverSettingsProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is ICorrectionDataSourceRadioRoverSettingsProxy && ((ICorrectionDataSourceRadioRoverSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual short getBaseStationIndex() {
    short ret = NativeBindings.ICorrectionDataSourceRadioRoverSettingsProxy_getBaseStationIndex(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The value is passed as a short with no range check here; any rejection surfaces as a pending
  /// exception thrown after the call.
  /// </summary>
  public virtual void setBaseStationIndex(short baseStationIndex) {
    NativeBindings.ICorrectionDataSourceRadioRoverSettingsProxy_setBaseStationIndex(swigCPtr, baseStationIndex);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
