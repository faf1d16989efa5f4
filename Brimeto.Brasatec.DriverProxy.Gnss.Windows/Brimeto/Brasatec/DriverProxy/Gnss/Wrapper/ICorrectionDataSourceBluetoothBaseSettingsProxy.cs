/*
 * Wraps a native Bluetooth base-settings correction-data source, adding nothing beyond its own
 * pointer, lifetime and equality; all other behaviour comes from
 * ICorrectionDataSourceBluetoothSettingsProxy.
 */
using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class ICorrectionDataSourceBluetoothBaseSettingsProxy : ICorrectionDataSourceBluetoothSettingsProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer, while this level keeps the original for deletion and
  /// equality.
  /// </summary>
  internal ICorrectionDataSourceBluetoothBaseSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceBluetoothBaseSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetBluetoothBaseSettingsHandle(ICorrectionDataSourceBluetoothBaseSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionDataSourceBluetoothBaseSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          // Clears the inherited ownership flag before calling base.Dispose, so this level's
          // deleter is the one applied to the owned native object.
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceBluetoothBaseSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }
	
	public override bool Equals(object obj)
	{
	bool equal = false;
	if (obj is ICorrectionDataSourceBluetoothBaseSettingsProxy)
		equal = (((ICorrectionDataSourceBluetoothBaseSettingsProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
	return equal;
	}

	/// <summary>
	/// The hash comes from the native address, matching Equals.
	/// </summary>
	public override int GetHashCode()
	{
	return (int)this.swigCPtr.Handle.ToInt64();
	}
	
}
}
