/*
 * Holds the native Bluetooth correction-source settings pointer for managed code, adding only
 * lifetime and identity handling to its base wrapper. The base is built from an upcast pointer
 * while this level keeps the original, and Dispose frees this level before chaining to the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceBluetoothSettings.
  /// </summary>
  public class ICorrectionDataSourceBluetoothSettingsProxy : ICorrectionDataSourceAdvancedProxy {
    private HandleRef swigCPtr;

    internal ICorrectionDataSourceBluetoothSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceBluetoothSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetHandle(ICorrectionDataSourceBluetoothSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceBluetoothSettingsProxy() {
      Dispose();
    }

    /// <summary>
    /// Release the native object.
    /// </summary>
    public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          // Clearing the ownership flag before the delete call means a later Dispose, such as the
          // one the finalizer makes, cannot free the native object twice.
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceBluetoothSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceBluetoothSettingsProxy) {
        equal = (((ICorrectionDataSourceBluetoothSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      // Equal handles give equal hashes; the cast is unchecked by default and keeps only the low
      // 32 bits, so a handle of 0x100000010 hashes to 16.
      return (int)this.swigCPtr.Handle.ToInt64();
    }
  }
}
