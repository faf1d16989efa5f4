/*
 * Wraps a native Bluetooth device behind a handle that the native bindings take, with a flag that
 * decides whether this wrapper deletes the native object. The public constructors and clone pass
 * ownership true, while wrappers built from an existing pointer with false only borrow it. Each
 * native call is followed by a pending-exception check that rethrows any error recorded during
 * that call. Dispose and the finalizer share one path, which deletes the native object at most
 * once.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;
using global::App.Gnss;

/// <summary>
/// Wraps a native Bluetooth device holding a name and address.
/// </summary>
public class BluetoothDeviceProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When false, as for items read from a vector, Dispose only zeroes the handle and leaves the
  /// native object alone.
  /// </summary>
  protected bool swigCMemOwn;

  internal BluetoothDeviceProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(BluetoothDeviceProxy obj) {
    // A null wrapper maps to a zero handle, so the copy constructor given null passes a null
    // pointer to native code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~BluetoothDeviceProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the delete, and the handle is zeroed after it, so a second
          // Dispose or the finalizer skips the delete.
          swigCMemOwn = false;
          NativeBindings.delete_BluetoothDevice(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Identity is the native address, not the name or address strings.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is BluetoothDeviceProxy) {
      equal = (((BluetoothDeviceProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Casting the address to int can give two devices one hash on 64-bit, but equal wrappers
    // always hash alike because both use the same handle.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Both strings are marshalled to native code; the wrapper owns the created device.
  /// </summary>
  public BluetoothDeviceProxy(string name, string address) : this(NativeBindings.new_BluetoothDevice__SWIG_0(name, address), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public BluetoothDeviceProxy(BluetoothDeviceProxy assignMe) : this(NativeBindings.new_BluetoothDevice__SWIG_1(BluetoothDeviceProxy.GetHandleRef(assignMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public string getName() {
    string ret = NativeBindings.BluetoothDevice_getName(swigCPtr);
    // Any error recorded by the native call is rethrown here as a managed exception before the
    // string is returned.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public string getAddress() {
    string ret = NativeBindings.BluetoothDevice_getAddress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public BluetoothDeviceProxy clone() {
    // The clone owns its native copy, so disposing it deletes the native copy.
    BluetoothDeviceProxy ret = new BluetoothDeviceProxy(NativeBindings.BluetoothDevice_clone(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
