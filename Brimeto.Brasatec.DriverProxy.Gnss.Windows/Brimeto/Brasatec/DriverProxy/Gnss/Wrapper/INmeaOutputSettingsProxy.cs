/*
 * Wraps a native NMEA output settings object behind a managed handle so callers can read and
 * change the device port and the output rate of each sentence type. Every accessor passes the
 * stored handle to a matching NativeBindings entry point, then takes any exception the call left
 * in NativeBindings.PendingException and throws it before returning. Enum values cross the
 * boundary as plain ints in both directions. The handle and the ownership flag decide, in Dispose
 * or the finalizer, whether the native object gets deleted; after that the handle is zero.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class INmeaOutputSettingsProxy : IDisposable {
  /// <summary>
  /// Native address for this wrapper; HandleRef keeps the wrapper reachable for the length of each
  /// native call, and a zero handle marks a disposed or null object.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True while this wrapper is responsible for deleting the native object; derived wrappers share
  /// this flag and clear it in their own Dispose.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// With cMemoryOwn false the wrapper is a borrowed view, and disposing it never deletes the
  /// native object.
  /// </summary>
  internal INmeaOutputSettingsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Lets other wrappers hand this object to native code; a null argument becomes a zero handle
  /// instead of a NullReferenceException.
  /// </summary>
  internal static HandleRef GetCPtr(INmeaOutputSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs Dispose if the caller never did, so an owned native object is still deleted when the
  /// wrapper is collected.
  /// </summary>
  ~INmeaOutputSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Repeat calls are harmless: the first call deletes (if owned) and zeroes the handle, and any
  /// later call finds a zero handle and only suppresses finalization. The lock keeps two threads
  /// calling Dispose together from deleting twice.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the native delete, so no later pass deletes the same object
          // again, including a base-class Dispose reached from a derived wrapper.
          swigCMemOwn = false;
          NativeBindings.delete_INmeaOutputSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Runs whether or not anything was deleted, so an unowned or already-cleared wrapper also
      // leaves the finalizer queue.
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality goes by native address, not by wrapper instance. Two wrappers made from one pointer
  /// compare equal, and so do two disposed wrappers, because both hold zero.
  /// </summary>
  public  override bool Equals(object obj) {
    bool ret = false;
    if(obj!=null && obj is INmeaOutputSettingsProxy)
    {
     ret = (((INmeaOutputSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return ret;
  }

  /// <summary>
  /// Truncates the 64-bit address to 32 bits, so distinct objects may share a hash, but wrappers
  /// that are Equal always hash alike.
  /// </summary>
  public override int GetHashCode() {
    return (Int32)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The int is cast without a check, so a native value with no matching NmeaDevicePortProxy member
  /// still comes back as that number.
  /// </summary>
  public virtual NmeaDevicePortProxy getDevicePort() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getDevicePort(swigCPtr);
    // Any error the native call recorded is taken and thrown here, so the result is returned only
    // when the call succeeded.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (NmeaDevicePortProxy)ret;
  }

  public virtual void setDevicePort(NmeaDevicePortProxy port) {
    // The enum goes over as its underlying int, with no range check on the managed side.
    NativeBindings.INmeaOutputSettingsProxy_setDevicePort(swigCPtr, (int)port);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Each getter and setter for a sentence rate below follows the same steps: pass the handle, send
  /// or receive an int, check PendingException, then cast.
  /// </summary>
  public virtual OutputRateProxy getGGAOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGGAOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGGAOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGGAOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGSTOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGSTOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGSTOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGSTOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGSVOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGSVOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGSVOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGSVOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getRMCOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getRMCOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setRMCOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setRMCOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGGKOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGGKOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGGKOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGGKOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getVTGOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getVTGOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setVTGOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setVTGOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getZDAOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getZDAOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setZDAOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setZDAOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGLLOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGLLOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGLLOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGLLOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGNSOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGNSOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGNSOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGNSOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual OutputRateProxy getGSAOutputRate() {
    int ret = NativeBindings.INmeaOutputSettingsProxy_getGSAOutputRate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (OutputRateProxy)ret;
  }

  public virtual void setGSAOutputRate(OutputRateProxy rate) {
    NativeBindings.INmeaOutputSettingsProxy_setGSAOutputRate(swigCPtr, (int)rate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
