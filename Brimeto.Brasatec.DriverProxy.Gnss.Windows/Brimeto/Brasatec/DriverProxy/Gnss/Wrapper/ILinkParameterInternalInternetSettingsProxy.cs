/*
 * Wraps a native internal-internet link-parameter object, giving managed code string access to its
 * PIN, APN, user and password. The constructor hands the upcast pointer to ILinkParameterProxy and
 * keeps this class's own pointer for the accessors. Each accessor calls the matching
 * NativeBindings function and throws any exception the native side left pending. Dispose frees the
 * native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  public class ILinkParameterInternalInternetSettingsProxy : ILinkParameterProxy {
    /// <summary>
    /// Pointer used by every accessor here. After Dispose it is zero, and later accessor calls
    /// still pass that zero handle to the native side.
    /// </summary>
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    internal ILinkParameterInternalInternetSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalInternetSettingsProxy obj) {
      // A null wrapper gives a zero handle, letting native calls accept a missing object.
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILinkParameterInternalInternetSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // The ownership flag is cleared before the delete and the handle zeroed after it, so only
      // the first call frees the native object. SuppressFinalize and base.Dispose run on every
      // call.
      lock(this) {
        if (swigCPtr.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalInternetSettingsProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      // Only another wrapper of this type around the same native pointer counts as equal.
      bool equal = false;
      if (obj is ILinkParameterInternalInternetSettingsProxy)
        equal = (((ILinkParameterInternalInternetSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }
    
    
    public virtual string getPIN() {
      // Strings are marshalled by the binding. The result is returned only after confirming that
      // no native exception is pending; otherwise that exception is thrown instead.
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getPIN(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    /// <summary>
    /// The value passes straight through with no managed check, so any validation is left to the
    /// native side, whose error surfaces through the pending-exception check.
    /// </summary>
    public virtual void setPIN(string PIN) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setPIN(swigCPtr, PIN);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getAPN() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getAPN(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setAPN(string APN) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setAPN(swigCPtr, APN);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getUser() {
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getUser(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setUser(string user) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setUser(swigCPtr, user);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual string getPassword() {
      // Returned as a plain managed string like the other fields.
      string ret = App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_getPassword(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPassword(string password) {
      App.Gnss.NativeBindings.ILinkParameterInternalInternetSettingsProxy_setPassword(swigCPtr, password);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }

  }

}
