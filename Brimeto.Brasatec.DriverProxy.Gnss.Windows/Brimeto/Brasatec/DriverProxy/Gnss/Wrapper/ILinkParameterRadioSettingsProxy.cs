/*
 * Radio-settings link parameter wrapper; when owned, disposal deletes through the radio-specific
 * native call and then resets the base handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterRadioSettingsProxy : ILinkParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Ownership is shared with the base through swigCMemOwn, while each class keeps its own pointer.
  /// </summary>
  internal ILinkParameterRadioSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterRadioSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILinkParameterRadioSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterRadioSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ILinkParameterRadioSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Only another radio-settings wrapper can be equal; a plain ILinkParameterProxy for the same
  /// object fails the type check and returns false.
  /// </summary>
  public override bool Equals(Object obj) {
    if  (!(obj is ILinkParameterRadioSettingsProxy))
      return false;
    return swigCPtr.Handle.ToInt64() == ((ILinkParameterRadioSettingsProxy)obj).swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Hashes the low 32 bits of the derived pointer, consistent with Equals here.
  /// </summary>
  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

}

}
