/*
 * Wraps a native Bluetooth NMEA output settings object as a subclass of INmeaOutputSettingsProxy,
 * keeping its own native handle while the base class gets a converted pointer. Two wrappers are
 * equal when they hold the same native address. Disposal frees the native object only when this
 * wrapper owns it, then chains to the base. The static conversion call turns a base-typed proxy
 * into this type, or returns null when the native side gives back a zero pointer.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class INmeaBluetoothOutputSettingsProxy : INmeaOutputSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer after NativeBindings.INmeaBluetoothOutputSettingsProxy_SWIGTo
  /// converts it, while swigCPtr keeps the unconverted cPtr for calls specific to this type.
  /// </summary>
  internal INmeaBluetoothOutputSettingsProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.INmeaBluetoothOutputSettingsProxy_SWIGTo(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(INmeaBluetoothOutputSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~INmeaBluetoothOutputSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_INmeaBluetoothOutputSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
  bool equal = false;
    if (obj is INmeaBluetoothOutputSettingsProxy) {
		equal = (((INmeaBluetoothOutputSettingsProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public static INmeaBluetoothOutputSettingsProxy getNmeaSerialOutputSettings(INmeaOutputSettingsProxy iObj) {
    global::System.IntPtr cPtr = NativeBindings.getINmeaBluetoothOutputSettings__SWIG_0(INmeaOutputSettingsProxy.GetCPtr(iObj));
    // Wrappers built here pass false for ownership, so disposing them never deletes the native
    // object.
    INmeaBluetoothOutputSettingsProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new INmeaBluetoothOutputSettingsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
