/*
 * Extends the NMEA output settings wrapper with serial link values: baud rate and parity. The base
 * class is built around the pointer returned by an upcast call, while this class keeps the
 * original pointer for its own native calls, so the two layers hold separate handles.
 * getNmeaSerialOutputSettings takes an existing base wrapper and returns a non-owning serial view,
 * or null when the native side gives back no pointer.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class INmeaSerialOutputSettingsProxy : INmeaOutputSettingsProxy {
  /// <summary>
  /// This private field hides the base handle: serial calls use this one, and inherited calls use
  /// the base one.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The upcast runs while the base constructor arguments are evaluated, so the base handle is set
  /// before this one.
  /// </summary>
  internal INmeaSerialOutputSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.INmeaSerialOutputSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(INmeaSerialOutputSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~INmeaSerialOutputSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes through the serial-specific entry point and clears the shared swigCMemOwn first, so
  /// base.Dispose only zeroes the base handle and does not delete a second time.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_INmeaSerialOutputSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public  override bool Equals(object obj) {
    bool ret = false;
    if(obj!=null && obj is INmeaSerialOutputSettingsProxy)
    {
     ret = (((INmeaSerialOutputSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return ret;
  }

  public override int GetHashCode() {
    return (Int32)this.swigCPtr.Handle.ToInt64();
  }

  public virtual int getBaudrate() {
    int ret = NativeBindings.INmeaSerialOutputSettingsProxy_getBaudrate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setBaudrate(int baudrate) {
    NativeBindings.INmeaSerialOutputSettingsProxy_setBaudrate(swigCPtr, baudrate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// By the enum's default numbering, 0, 1 and 2 mean None, Even and Odd; any other int still casts
  /// without error.
  /// </summary>
  public virtual INmeaSerialOutputSettingsProxy.ParityProxy getParity() {
    int ret = NativeBindings.INmeaSerialOutputSettingsProxy_getParity(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (INmeaSerialOutputSettingsProxy.ParityProxy)ret;
  }

  public virtual void setParity(INmeaSerialOutputSettingsProxy.ParityProxy parity) {
    NativeBindings.INmeaSerialOutputSettingsProxy_setParity(swigCPtr, (int)parity);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static INmeaSerialOutputSettingsProxy getNmeaSerialOutputSettings(INmeaOutputSettingsProxy iObj) {
    IntPtr cPtr = NativeBindings.INmeaSerialOutputSettingsProxy_getNmeaSerialOutputSettings(INmeaOutputSettingsProxy.GetCPtr(iObj));
    // The wrapper is created with cMemoryOwn false, so disposing the result never deletes the
    // native object, and iObj's owner keeps that duty.
    INmeaSerialOutputSettingsProxy ret = (cPtr == IntPtr.Zero) ? null : new INmeaSerialOutputSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public enum ParityProxy {
    None,
    Even,
    Odd
  }

}

}
