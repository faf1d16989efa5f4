/*
 * Provides a managed handle to a native Wi-Fi settings object by keeping its pointer in a
 * HandleRef and calling BrimetoBrasatecCommonPINVOKE to construct it, read its parameters and
 * delete it. swigCMemOwn decides whether Dispose, or the finalizer through Dispose, deletes the
 * native object. After each native call the wrapper checks SWIGPendingException and rethrows any
 * pending exception on the managed side.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

    public class WifiSettingsProxy : global::System.IDisposable {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// Cleared before the delete call, so a second Dispose cannot delete the same native object
  /// twice.
  /// </summary>
  protected bool swigCMemOwn;

  public WifiSettingsProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  public static global::System.Runtime.InteropServices.HandleRef getCPtr(WifiSettingsProxy obj) {
    // A null wrapper becomes a zero-handle HandleRef, so the native side receives a null pointer
    // instead of a managed exception.
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~WifiSettingsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock serialises an explicit Dispose and the finalizer's call on the same instance.
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_WifiSettingsProxy(swigCPtr);
        }
        // The handle is zeroed even when not owned, so after Dispose this wrapper no longer refers
        // to native memory.
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (obj == null || obj is WifiSettingsProxy == false)
      return false;
    WifiSettingsProxy other = (WifiSettingsProxy)obj;
    // Equality is by native address: two wrappers over the same native object are equal, and any
    // two disposed wrappers are equal, since both handles are zero.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // On 64-bit the address is truncated to its low 32 bits, but equal handles still always give
    // equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Passes true, so this wrapper owns the newly created native object and deletes it on Dispose.
  /// </summary>
  public WifiSettingsProxy(WifiParameterVector parameters) : this(BrimetoBrasatecCommonPINVOKE.new_WifiSettingsProxy(WifiParameterVector.getCPtr(parameters)), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public WifiParameterVector GetParameters() {
    // Passes true, so the returned vector owns, and later deletes, the native vector that the call
    // returns.
    WifiParameterVector ret = new WifiParameterVector(BrimetoBrasatecCommonPINVOKE.WifiSettingsProxy_GetParameters(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public bool HasParameter(WifiParameterTypeProxy type) {
    bool ret = BrimetoBrasatecCommonPINVOKE.WifiSettingsProxy_HasParameter(swigCPtr, (int)type);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
