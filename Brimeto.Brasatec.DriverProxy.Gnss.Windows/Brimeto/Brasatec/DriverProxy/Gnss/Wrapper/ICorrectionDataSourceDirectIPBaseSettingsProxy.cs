/*
 * Wraps a native direct-IP base settings object as a managed class derived from the direct-IP
 * settings wrapper, with no settings calls of its own. Construction, disposal and comparison all
 * work through the handle stored here, which pairs this wrapper with the native pointer it was
 * given.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceDirectIPBaseSettings.
  /// </summary>
  public class ICorrectionDataSourceDirectIPBaseSettingsProxy : ICorrectionDataSourceDirectIPSettingsProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// The base gets the pointer after the upcast binding has converted it, so this level's handle
    /// and the base's handle may hold different addresses for the same native object.
    /// </summary>
    internal ICorrectionDataSourceDirectIPBaseSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceDirectIPBaseSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetHandle(ICorrectionDataSourceDirectIPBaseSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceDirectIPBaseSettingsProxy() {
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
            NativeBindings.delete_ICorrectionDataSourceDirectIPBaseSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        // Suppressing finalization after an explicit Dispose stops the finalizer from running the
        // same release path a second time.
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceDirectIPBaseSettingsProxy) {
        equal = (((ICorrectionDataSourceDirectIPBaseSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      return (int)this.swigCPtr.Handle.ToInt64();
    }
  }
}
