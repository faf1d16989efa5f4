namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  /// <summary>
  /// Wraps native modem settings, which carry only the modem PIN.
  /// </summary>
  public class ILinkParameterInternalModemSettingsProxy : ILinkParameterProxy {
    private System.Runtime.InteropServices.HandleRef bir;
    internal ILinkParameterInternalModemSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      bir = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalModemSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.bir);
    }
    
    ~ILinkParameterInternalModemSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // Serialises disposal so finalizer and caller cannot both delete.
      lock(this) {
        if (bir.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalModemSettingsProxy(bir);
          }
          // Zeroed regardless of ownership so the wrapper is marked disposed.
          bir = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterInternalModemSettingsProxy)
        equal = (((ILinkParameterInternalModemSettingsProxy)obj).bir.Handle == bir.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      // Pointer-based hash, truncated on 64-bit, consistent with Equals.
      return (int)bir.Handle.ToInt64();
    }
    
    
    public virtual string getPin() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_getPin(bir);
      // Rethrows any exception the native getter left pending.
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPin(string pin) {
      App.Gnss.NativeBindings.ILinkParameterInternalModemSettingsProxy_setPin(bir, pin);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }

  }

}
