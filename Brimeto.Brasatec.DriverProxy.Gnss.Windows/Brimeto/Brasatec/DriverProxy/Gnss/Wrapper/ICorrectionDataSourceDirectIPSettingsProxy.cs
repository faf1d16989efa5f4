/*
 * Adapts a native direct-IP settings object to managed code as a layer between the TCP settings
 * wrapper and the direct-IP base wrapper. Its handle is set once in the constructor and zeroed by
 * Dispose, which releases the native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceDirectIPSettings.
  /// </summary>
  public class ICorrectionDataSourceDirectIPSettingsProxy : ICorrectionDataSourceTCPSettingsProxy {
    private HandleRef swigCPtr;

    internal ICorrectionDataSourceDirectIPSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceDirectIPSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetHandle(ICorrectionDataSourceDirectIPSettingsProxy obj) {
      // A null wrapper maps to a zero handle, so a missing object still yields a handle value
      // instead of a null dereference.
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceDirectIPSettingsProxy() {
      Dispose();
    }

    /// <summary>
    /// Release the native object.
    /// </summary>
    public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceDirectIPSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceDirectIPSettingsProxy) {
        // Identity is the native address: two wrappers over the same pointer are equal, and once
        // Dispose zeroes the handle, any two disposed wrappers of this type compare equal.
        equal = (((ICorrectionDataSourceDirectIPSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      return (int)this.swigCPtr.Handle.ToInt64();
    }
  }
}
