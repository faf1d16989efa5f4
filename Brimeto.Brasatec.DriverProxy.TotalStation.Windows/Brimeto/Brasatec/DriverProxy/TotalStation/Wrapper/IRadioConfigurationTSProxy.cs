/*
 * Wraps a native radio configuration object and forwards channel, network id and radio mode calls
 * to NativeBindings through the stored pointer. After each native call it checks
 * NativeBindings.PendingException and rethrows any stored error as a managed exception. The
 * ownership flag decides whether Dispose deletes the native object, and the finalizer also calls
 * Dispose. Equality and hashing use the raw native address.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IRadioConfigurationTSProxy : IDisposable {
  /// <summary>
  /// Native pointer wrapped with this object, so the wrapper stays reachable while a native call is
  /// using it; set to zero by Dispose.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; Dispose clears it before the delete, so
  /// a second Dispose cannot delete again.
  /// </summary>
  protected bool swigCMemOwn;

  internal IRadioConfigurationTSProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so callers can pass null straight into a native call.
  /// </summary>
  internal static HandleRef GetCPtr(IRadioConfigurationTSProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioConfigurationTSProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock keeps a finalizer run and an explicit Dispose from both reaching the delete.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IRadioConfigurationTSProxy(swigCPtr);
        }
        // After this, later Dispose calls skip the delete, and any other method passes a zero
        // pointer to native code.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool b = false;
    if (obj != null) {
      IRadioConfigurationTSProxy r = obj as IRadioConfigurationTSProxy;
      if (r != null) {
        // Two distinct managed wrappers are equal when they hold the same native address.
        b = swigCPtr.Handle.ToInt64() == r.swigCPtr.Handle.ToInt64();
      }
    }
    return b;
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to 32 bits; equal addresses still give equal hashes, which
    // matches Equals.
    return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual void SetChannel(int nChannel) {
    NativeBindings.CSharp_IRadioConfigurationTSProxy_SetChannel(swigCPtr, nChannel);
    // Errors from the native call are stored rather than thrown, so this check right after the
    // call is what raises them.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int GetChannel() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetChannel(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  /// <summary>
  /// One of the range queries; SetChannel itself never checks its argument against GetChannelMin or
  /// GetChannelMax.
  /// </summary>
  public virtual int GetChannelMin() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetChannelMin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  public virtual int GetChannelMax() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetChannelMax(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  public virtual void SetNetworkId(int nNetworkId) {
    NativeBindings.CSharp_IRadioConfigurationTSProxy_SetNetworkId(swigCPtr, nNetworkId);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int GetNetworkId() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetNetworkId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  public virtual int GetNetworkIdMin() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetNetworkIdMin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  public virtual int GetNetworkIdMax() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetNetworkIdMax(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }


  public virtual RadioModeProxy GetRadioMode() {
    int ret = NativeBindings.CSharp_IRadioConfigurationTSProxy_GetRadioMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast without validation, so a value with no named RadioModeProxy member
    // still comes back as that enum type.
    return (RadioModeProxy)ret;
  }
}

}
