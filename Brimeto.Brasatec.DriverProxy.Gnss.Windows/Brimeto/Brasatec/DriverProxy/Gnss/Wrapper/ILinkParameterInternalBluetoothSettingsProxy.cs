/*
 * Wraps a native internal-Bluetooth link-parameter object that adds no settings of its own, so the
 * class only manages lifetime and pointer identity on top of ILinkParameterProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  public class ILinkParameterInternalBluetoothSettingsProxy : ILinkParameterProxy {
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    internal ILinkParameterInternalBluetoothSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalBluetoothSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalBluetoothSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILinkParameterInternalBluetoothSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // The delete runs only when the wrapper owns the object and the handle is still set. The
      // handle is then zeroed, so repeat calls, including the finalizer's, only reach
      // base.Dispose.
      lock(this) {
        if (swigCPtr.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalBluetoothSettingsProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterInternalBluetoothSettingsProxy)
        equal = (((ILinkParameterInternalBluetoothSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      // Equal wrappers share a pointer and therefore a hash; the pointer is truncated to 32 bits.
      return (int)swigCPtr.Handle.ToInt64();
    }

  }

}
