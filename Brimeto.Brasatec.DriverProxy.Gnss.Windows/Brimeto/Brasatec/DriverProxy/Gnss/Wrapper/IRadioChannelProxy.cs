/*
 * Wraps a native radio channel, exposing its id and frequency and reading or setting whether it is
 * in use. The wrapper deletes the native object in Dispose only when it owns it. The finalizer
 * calls the same Dispose, and repeat calls do no further deletion because the pointer is zeroed.
 * Every accessor checks for a pending native exception after the call.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IRadioChannelProxy : global::System.IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Protected so a subclass's Dispose can inspect and clear the same ownership flag.
  /// </summary>
  protected bool swigCMemOwn;

  internal IRadioChannelProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRadioChannelProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRadioChannelProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRadioChannelProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Compares native addresses, so two wrappers of one channel are equal.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj != null && obj is IRadioChannelProxy) ? (((IRadioChannelProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64()) : false;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getId() {
    int ret = NativeBindings.IRadioChannelProxy_getId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getFrequency() {
    double ret = NativeBindings.IRadioChannelProxy_getFrequency(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool getInUse() {
    bool ret = NativeBindings.IRadioChannelProxy_getInUse(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setInUse(bool inUse) {
    // Only native state changes; the wrapper caches nothing, so getInUse reads the new value back
    // from native code.
    NativeBindings.IRadioChannelProxy_setInUse(swigCPtr, inUse);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
