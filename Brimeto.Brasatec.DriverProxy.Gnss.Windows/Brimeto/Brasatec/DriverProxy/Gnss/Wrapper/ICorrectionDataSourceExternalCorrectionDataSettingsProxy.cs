/*
 * Gives managed code a handle to a native external correction-data settings object, sitting
 * directly on the advanced correction-source wrapper and adding no settings calls. Dispose runs
 * under a lock on the instance, frees this level's native object if owned, then releases the base
 * level.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceExternalCorrectionDataSettings.
  /// </summary>
  public class ICorrectionDataSourceExternalCorrectionDataSettingsProxy : ICorrectionDataSourceAdvancedProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// HandleRef keeps this wrapper reachable while a native call that takes the handle is running,
    /// so the finalizer cannot free the object in the middle of that call.
    /// </summary>
    internal ICorrectionDataSourceExternalCorrectionDataSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceExternalCorrectionDataSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetHandle(ICorrectionDataSourceExternalCorrectionDataSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceExternalCorrectionDataSettingsProxy() {
      Dispose();
    }

    /// <summary>
    /// Release the native object.
    /// </summary>
    public override void Dispose() {
      // Locking the instance serializes concurrent Dispose calls on the same object, so the
      // zero-handle check, the delete and the reset happen as one step.
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceExternalCorrectionDataSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceExternalCorrectionDataSettingsProxy) {
        equal = (((ICorrectionDataSourceExternalCorrectionDataSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      return (int)this.swigCPtr.Handle.ToInt64();
    }
  }
}
