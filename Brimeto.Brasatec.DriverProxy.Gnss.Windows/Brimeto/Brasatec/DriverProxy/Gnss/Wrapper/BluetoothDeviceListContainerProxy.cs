/*
 * Wraps a native container of Bluetooth devices that can be built empty, built from a device
 * vector, or copied from another container, and then filled, cleared or read back as a vector. A
 * wrapper's identity is the native pointer it holds, and both Equals and GetHashCode use it. Each
 * native call is followed by a check for a pending native error, which is rethrown as a managed
 * exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;
using global::App.Gnss;

public class BluetoothDeviceListContainerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal BluetoothDeviceListContainerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(BluetoothDeviceListContainerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~BluetoothDeviceListContainerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Deletion happens only for wrappers that own their native object; all three public
          // constructors pass true.
          NativeBindings.delete_BluetoothDeviceListContainer(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is BluetoothDeviceListContainerProxy) {
      // Two wrappers are equal when they point to the same native object. After Dispose a
      // wrapper's handle is zero, so any two disposed wrappers compare equal.
      equal = (((BluetoothDeviceListContainerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Hashing the same handle keeps GetHashCode consistent with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public BluetoothDeviceListContainerProxy(BluetoothDeviceVector bluetoothDeviceLists) : this(NativeBindings.new_BluetoothDeviceListContainer__SWIG_0(Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.BluetoothDeviceVector.GetHandleRef(bluetoothDeviceLists)), true) {
    // The check sits in the body because the chained constructor has already made the native call
    // by the time the body runs.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public BluetoothDeviceListContainerProxy() : this(NativeBindings.new_BluetoothDeviceListContainer__SWIG_1(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual BluetoothDeviceVector getList() {
    // Each call wraps the returned pointer in a new vector marked as owned, so disposing or
    // finalizing that vector deletes the native list it points to.
    BluetoothDeviceVector ret = new BluetoothDeviceVector(NativeBindings.BluetoothDeviceListContainer_getList(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public BluetoothDeviceListContainerProxy(BluetoothDeviceListContainerProxy copyMe) : this(NativeBindings.new_BluetoothDeviceListContainer__SWIG_2(BluetoothDeviceListContainerProxy.GetHandleRef(copyMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void addBluetoothDevice(BluetoothDeviceProxy BluetoothDevice) {
    NativeBindings.BluetoothDeviceListContainer_addBluetoothDevice(swigCPtr, BluetoothDeviceProxy.GetHandleRef(BluetoothDevice));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void clearBluetoothDeviceList() {
    NativeBindings.BluetoothDeviceListContainer_clearBluetoothDeviceList(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
