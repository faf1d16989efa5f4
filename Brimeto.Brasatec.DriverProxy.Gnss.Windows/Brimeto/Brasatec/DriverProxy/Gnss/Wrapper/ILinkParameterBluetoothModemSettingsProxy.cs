/*
 * Wraps a native Bluetooth modem settings object as a subtype of ILinkParameterProxy. The subtype
 * keeps its own derived pointer and gives the base an upcast pointer, so the object is tracked by
 * two handles. The getter and setter pairs forward strings to the native side for the Bluetooth
 * address, the Bluetooth PIN and the modem PIN. Every call checks for a native pending exception
 * and rethrows it. The device list is wrapped without taking ownership.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterBluetoothModemSettingsProxy : ILinkParameterProxy {
  /// <summary>
  /// Holds the derived-type pointer; the base keeps the upcast pointer for the base part.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The derived pointer is converted to the base-part pointer before it reaches the base
  /// constructor, and the ownership flag goes to the base.
  /// </summary>
  internal ILinkParameterBluetoothModemSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterBluetoothModemSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILinkParameterBluetoothModemSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterBluetoothModemSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes through the derived delete and clears swigCMemOwn first, so base.Dispose then sees the
  /// object as not owned. The derived pointer is zeroed, so repeated calls skip the delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILinkParameterBluetoothModemSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    // Compares derived pointers, not the upcast ones the base holds.
    return obj is ILinkParameterBluetoothModemSettingsProxy && ((ILinkParameterBluetoothModemSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual string getBluetoothAddress() {
    // The returned string is marshalled from native memory into a managed string.
    string ret = NativeBindings.ILinkParameterBluetoothModemSettingsProxy_getBluetoothAddress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setBluetoothAddress(string address) {
    NativeBindings.ILinkParameterBluetoothModemSettingsProxy_setBluetoothAddress(swigCPtr, address);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual string getBluetoothPin() {
    string ret = NativeBindings.ILinkParameterBluetoothModemSettingsProxy_getBluetoothPin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setBluetoothPin(string address) {
    NativeBindings.ILinkParameterBluetoothModemSettingsProxy_setBluetoothPin(swigCPtr, address);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual string getModemPin() {
    string ret = NativeBindings.ILinkParameterBluetoothModemSettingsProxy_getModemPin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setModemPin(string address) {
    NativeBindings.ILinkParameterBluetoothModemSettingsProxy_setModemPin(swigCPtr, address);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual BluetoothDeviceListContainerProxy loadBluetoothDevices() {
    // Ownership is false, so disposing the returned wrapper never deletes the native list. The
    // wrapper is built before the exception check and is discarded if that check throws.
    BluetoothDeviceListContainerProxy ret = new BluetoothDeviceListContainerProxy(NativeBindings.ILinkParameterBluetoothModemSettingsProxy_loadBluetoothDevices(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void reconnectBluetoothDevice() {
    // Forwards the request to the native object with no arguments; only a native exception comes
    // back.
    NativeBindings.ILinkParameterBluetoothModemSettingsProxy_reconnectBluetoothDevice(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
