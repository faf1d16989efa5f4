/*
 * Wraps a native external correction data settings object. Managed code can reset the stored
 * correction data or push raw correction bytes into it. Both calls rethrow any pending native
 * exception.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterExternalCorrectionDataSettingsProxy : ILinkParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The derived pointer is upcast for the base, and ownership goes with it.
  /// </summary>
  internal ILinkParameterExternalCorrectionDataSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterExternalCorrectionDataSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILinkParameterExternalCorrectionDataSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterExternalCorrectionDataSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// The derived delete runs first, and clearing the flag keeps base.Dispose from treating the
  /// object as owned.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILinkParameterExternalCorrectionDataSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return obj is ILinkParameterExternalCorrectionDataSettingsProxy && ((ILinkParameterExternalCorrectionDataSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Takes no arguments and reports failure only through the pending native exception.
  /// </summary>
  public virtual void resetCorrectionData() {
    NativeBindings.ILinkParameterExternalCorrectionDataSettingsProxy_resetCorrectionData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }


  /// <summary>
  /// The length travels beside the array as a separate unsigned count, and both values are
  /// forwarded unchanged.
  /// </summary>
  public virtual void inputCorrectionData(byte[] data, uint length) {
    // The same bindings class as elsewhere, reached through its fully qualified global name.
    global::App.Gnss.NativeBindings.ILinkParameterExternalCorrectionDataSettingsProxy_inputCorrectionData(swigCPtr, data, length);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }
}

}
