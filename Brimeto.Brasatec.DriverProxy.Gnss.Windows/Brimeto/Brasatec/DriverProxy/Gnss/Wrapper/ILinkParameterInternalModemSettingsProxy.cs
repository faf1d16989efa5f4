/*
 * Wraps a native internal-modem link-parameter object whose only setting is a PIN string. Apart
 * from that it shares the lifetime pattern of the other link-parameter wrappers: an upcast pointer
 * is handed to ILinkParameterProxy, the class keeps its own HandleRef for calls, and native errors
 * are rethrown after each call.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  public class ILinkParameterInternalModemSettingsProxy : ILinkParameterProxy {
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    internal ILinkParameterInternalModemSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalModemSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILinkParameterInternalModemSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // Frees the native object only if it is owned and not yet released. It then zeroes the
      // handle and always continues to base.Dispose, so calling it twice is harmless.
      lock(this) {
        if (swigCPtr.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalModemSettingsProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterInternalModemSettingsProxy)
        equal = (((ILinkParameterInternalModemSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }
    
    
    public virtual string getPin() {
      // The native call runs first. Any exception it recorded is taken and thrown here, and the
      // string is returned only if none is pending.
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_getPin(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPin(string pin) {
      // Marshals the managed string to the native setter unchanged.
      App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_setPin(swigCPtr, pin);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }

  }

}
