/*
 * Wraps a native internal-radio link-parameter object that stores a channel ID and can scan for
 * available channels. It derives from ILinkParameterRadioSettingsProxy, passing it the upcast
 * pointer, and keeps its own pointer for the channel calls. Every call checks for a pending native
 * exception before returning.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  public class ILinkParameterInternalRadioSettingsProxy : ILinkParameterRadioSettingsProxy {
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    internal ILinkParameterInternalRadioSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterInternalRadioSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterInternalRadioSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILinkParameterInternalRadioSettingsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      // Ownership is cleared before the native delete and the handle is zeroed afterwards. A
      // finalizer run after an explicit Dispose therefore frees nothing twice.
      lock(this) {
        if (swigCPtr.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterInternalRadioSettingsProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterInternalRadioSettingsProxy)
        equal = (((ILinkParameterInternalRadioSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      return equal;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }
    
    
    public virtual int getChannelID() {
      // Returns the native channel ID unchanged; no range is enforced on the managed side.
      int ret = App.Gnss.NativeBindings.ILinkParameterInternalRadioSettingsProxy_getChannelID(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setChannelID(int channelID) {
      App.Gnss.NativeBindings.ILinkParameterInternalRadioSettingsProxy_setChannelID(swigCPtr, channelID);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual IRadioChannelVector scanForChannels() {
      // Takes no arguments, unlike the external-radio scan, which receives serial parameters per
      // call. The result vector is wrapped with ownership set, so the caller disposes it to free
      // the native list.
      IRadioChannelVector ret = new IRadioChannelVector(App.Gnss.NativeBindings.ILinkParameterInternalRadioSettingsProxy_scanForChannels(swigCPtr), true);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
