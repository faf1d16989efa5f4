namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  /// <summary>
  /// Wraps native mobile internet access settings: SIM PIN, APN, user and password.
  /// </summary>
  public class ILinkParameterInternalInternetSettingsProxy : ILinkParameterProxy {
    private System.Runtime.InteropServices.HandleRef biq;
    internal ILinkParameterInternalInternetSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      biq = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalInternetSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.biq);
    }
    
    ~ILinkParameterInternalInternetSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // Same guarded teardown as the other wrappers: delete only when owned, then zero the handle.
      lock(this) {
        if (biq.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            // Clearing ownership before deleting keeps a repeated Dispose from freeing the memory
            // again.
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalInternetSettingsProxy(biq);
          }
          biq = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        // Base disposal must follow, since the base holds its own upcast handle to the same
        // object.
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterInternalInternetSettingsProxy)
        equal = (((ILinkParameterInternalInternetSettingsProxy)obj).biq.Handle == biq.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      return (int)biq.Handle.ToInt64();
    }
    
    
    public virtual string getPIN() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getPIN(biq);
      // Any error recorded by the native side during the call is rethrown here as a managed
      // exception.
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPIN(string PIN) {
      // The string is marshalled to native code on each call; the wrapper keeps no managed copy.
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setPIN(biq, PIN);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getAPN() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getAPN(biq);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setAPN(string APN) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setAPN(biq, APN);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getUser() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getUser(biq);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setUser(string user) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setUser(biq, user);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getPassword() {
      // The password comes back as a plain managed string that stays in memory until collected.
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getPassword(biq);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPassword(string password) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setPassword(biq, password);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }

  }

}
