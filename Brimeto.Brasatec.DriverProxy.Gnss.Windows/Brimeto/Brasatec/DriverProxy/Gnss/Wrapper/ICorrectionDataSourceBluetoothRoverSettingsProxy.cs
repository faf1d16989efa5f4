namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceBluetoothRoverSettings.
  /// </summary>
  public class ICorrectionDataSourceBluetoothRoverSettingsProxy : ICorrectionDataSourceBluetoothSettingsProxy {
    /// <summary>
    /// Each level of the hierarchy keeps its own handle; the base classes hold the upcast pointer
    /// for their own native type.
    /// </summary>
    private HandleRef swigCPtr;

    /// <summary>
    /// The pointer is upcast natively before it reaches the base constructor, so each base class
    /// receives a pointer of the native type it expects.
    /// </summary>
    internal ICorrectionDataSourceBluetoothRoverSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    /// <summary>
    /// A null wrapper maps to a zero handle, so the native side receives a null pointer and not a
    /// managed null.
    /// </summary>
    internal static HandleRef GetHandle(ICorrectionDataSourceBluetoothRoverSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceBluetoothRoverSettingsProxy() {
      Dispose();
    }

    /// <summary>
    /// Release the native object.
    /// </summary>
    public override void Dispose() {
      // The lock keeps the finalizer and an explicit Dispose from both deleting the native object.
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          // The native object is deleted only when this wrapper owns it; the flag is cleared first
          // so a repeated call never deletes twice.
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceBluetoothRoverSettingsProxy(swigCPtr);
          }
          // The handle is zeroed even when the memory is not owned, so later calls on this wrapper
          // pass a null pointer.
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        // The base wrappers are released after this level, from the most derived type down.
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceBluetoothRoverSettingsProxy) {
        // Equality is by native address, so two wrappers around the same native object compare
        // equal; after disposal every disposed wrapper has a zero handle and they all compare
        // equal.
        equal = (((ICorrectionDataSourceBluetoothRoverSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      // On 64-bit the address is truncated to its low 32 bits, so different objects can share a
      // hash code, but equal handles always give equal hashes.
      return (int)this.swigCPtr.Handle.ToInt64();
    }

    /// <summary>
    /// Calls the platform-specific method for Bluetooth discovery and returns the discovered devices.
    /// </summary>
    /// <returns>A container holding a list of discovered Bluetooth devices</returns>
    public virtual BluetoothDeviceListContainerProxy loadBluetoothDevices() {
      // The container is created with ownership false, so disposing it does not delete the native
      // list.
      BluetoothDeviceListContainerProxy ret = new BluetoothDeviceListContainerProxy(NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_loadBluetoothDevices(swigCPtr), false);
      // A native error is only recorded during the call; it is rethrown here, after the wrapper is
      // built, so the caller sees the native exception.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Connects to the selected Bluetooth device.
    /// </summary>
    public virtual void reconnectBluetoothDevice() {
      NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_reconnectBluetoothDevice(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Returns the address of the selected Bluetooth device.
    /// </summary>
    /// <returns>The address of the selected Bluetooth device.</returns>
    public virtual string getBluetoothAddress() {
      string ret = NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_getBluetoothAddress(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Sets the address of the Bluetooth device that is selected for connection.
    /// </summary>
    /// <param name="address">The Bluetooth device address</param>
    public virtual void setBluetoothAddress(string address) {
      NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_setBluetoothAddress(swigCPtr, address);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Returns the base station index that is used to store and retrieve the configuration of the selected Bluetooth
    /// device.
    /// </summary>
    /// <returns>The base station index of the selected Bluetooth device.</returns>
    public virtual short getBaseStationIndex() {
      // The index is a 16-bit value from the native side, in the range -32768 to 32767.
      short ret = NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_getBaseStationIndex(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Sets the base station index that is used to store and retrieve the configuration of the Bluetooth device
    /// selected for connection.
    /// </summary>
    /// <param name="baseStationIndex">The base station index of the selected Bluetooth device.</param>
    public virtual void setBaseStationIndex(short baseStationIndex) {
      NativeBindings.ICorrectionDataSourceBluetoothRoverSettingsProxy_setBaseStationIndex(swigCPtr, baseStationIndex);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }
  }
}
