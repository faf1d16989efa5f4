/*
 * Wraps a native external-radio link-parameter object so managed code can read and write its
 * serial settings and ask it to scan for radio channels. The wrapper keeps its own pointer to the
 * native object, and the base class gets an upcast pointer to the same object. Every accessor
 * forwards to NativeBindings and then rethrows any exception the native call left pending. Dispose
 * frees this level's native object if it is owned, then hands off to the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  public class ILinkParameterExternalRadioSettingsProxy : ILinkParameterRadioSettingsProxy {
    /// <summary>
    /// Pointer as seen by this class. HandleRef keeps the wrapper reachable during each native
    /// call, so the finalizer can't free the object mid-call. It is reset to zero on dispose.
    /// </summary>
    private System.Runtime.InteropServices.HandleRef swigCPtr;
    /// <summary>
    /// The base receives the pointer converted by the upcast binding rather than cPtr, so it works
    /// on its own view of the same native object.
    /// </summary>
    internal ILinkParameterExternalRadioSettingsProxy(System.IntPtr cPtr, bool cMemoryOwn) : base(App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
    }
    
    /// <summary>
    /// A null wrapper yields a zero handle, so the native side receives a null pointer instead of a
    /// NullReferenceException being raised here.
    /// </summary>
    internal static System.Runtime.InteropServices.HandleRef GetHandle(ILinkParameterExternalRadioSettingsProxy obj) {
      return ((((object)obj) == null) ? new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILinkParameterExternalRadioSettingsProxy() {
      Dispose();
    }
    
    /// <summary>
    /// The native delete runs only while the handle is non-zero and this wrapper owns the object.
    /// The flag is cleared before the delete and the handle zeroed after it, so a second call,
    /// whether from user code or the finalizer, goes straight to the base.
    /// </summary>
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != System.IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            App.Gnss.NativeBindings.delete_ILinkParameterExternalRadioSettingsProxy(swigCPtr);
          }
          swigCPtr = new System.Runtime.InteropServices.HandleRef(null, System.IntPtr.Zero);
        }
        System.GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    /// <summary>
    /// Equality means the same native pointer. Two wrappers around one native object are equal;
    /// null or any other type never is.
    /// </summary>
    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ILinkParameterExternalRadioSettingsProxy)
        equal = (((ILinkParameterExternalRadioSettingsProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      return equal;
    }
    
    /// <summary>
    /// The cast keeps the low 32 bits on a 64-bit process; for example, 0x100000010 hashes to 0x10.
    /// </summary>
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }
    
    
    /// <summary>
    /// Call the binding first, then throw any exception it recorded, so the value is returned only
    /// when no error is pending.
    /// </summary>
    public virtual int getPort() {
      int ret = App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_getPort(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setPort(int port) {
      App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_setPort(swigCPtr, port);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual int getBaudRate() {
      int ret = App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_getBaudRate(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setBaudRate(int baudrate) {
      App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_setBaudRate(swigCPtr, baudrate);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual int getDataBits() {
      int ret = App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_getDataBits(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setDataBits(int databits) {
      App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_setDataBits(swigCPtr, databits);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual int getStopBits() {
      int ret = App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_getStopBits(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setStopBits(int stopbits) {
      App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_setStopBits(swigCPtr, stopbits);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }
    
    public virtual ParityProxy getParity() {
      // Parity crosses as an int, and the cast back does no range check, so an unknown native
      // value becomes an unnamed enum value.
      ParityProxy ret = (ParityProxy)App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_getParity(swigCPtr);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
    
    public virtual void setParity(ParityProxy parity) {
      App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_setParity(swigCPtr, (int)parity);
      if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    }


    /// <summary>
    /// The serial parameters go in as arguments; none of the values stored through the setters are
    /// sent from here. The vector is wrapped as owner, so disposing it frees the native result.
    /// </summary>
    public virtual IRadioChannelVector scanForChannels(int port, int baudrate, int databits, int stopbits, ParityProxy parity) {
      IRadioChannelVector ret = new IRadioChannelVector(global::App.Gnss.NativeBindings.ILinkParameterExternalRadioSettingsProxy_scanForChannels(swigCPtr, port, baudrate, databits, stopbits, (int)parity), true);
      if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
      return ret;
    }
  }

}
