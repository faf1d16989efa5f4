namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceGSMBaseSettings.
  /// </summary>
  public class ICorrectionDataSourceGSMBaseSettingsProxy : ICorrectionDataSourceAdvancedProxy {
    /// <summary>
    /// The GSM external subclass keeps its own handle in addition to this one.
    /// </summary>
    private HandleRef swigCPtr;

    /// <summary>
    /// The native upcast hands the advanced-source base a pointer of its own type.
    /// </summary>
    internal ICorrectionDataSourceGSMBaseSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    /// <summary>
    /// A null wrapper becomes a zero handle that native code treats as a null pointer.
    /// </summary>
    internal static HandleRef GetHandle(ICorrectionDataSourceGSMBaseSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceGSMBaseSettingsProxy() {
      Dispose();
    }

    /// <summary>
    /// Release the native object.
    /// </summary>
    public override void Dispose() {
      // The lock keeps the finalizer and an explicit Dispose from deleting at the same time.
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          // The flag is cleared before the delete, so repeated disposal never frees twice.
          if(swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ICorrectionDataSourceGSMBaseSettingsProxy(swigCPtr);
          }
          // The handle is cleared even for non-owning wrappers, so later calls pass a null
          // pointer.
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceGSMBaseSettingsProxy) {
        // Equality compares native addresses only.
        equal = (((ICorrectionDataSourceGSMBaseSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      // The address is truncated to 32 bits for the hash; equal handles always match.
      return (int)this.swigCPtr.Handle.ToInt64();
    }

    /// <summary>
    /// Returns the generic GSM Dial-Init command.
    /// </summary>
    /// <returns>The initialization command of the generic GSM modem.</returns>
    public virtual string getDialInitCommand() {
      string ret = NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_getDialInitCommand(swigCPtr);
      // A native failure is stored during the call and rethrown here; the returned string is
      // discarded.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// This function applies a generic GSM modem Dial-Init command.
    /// </summary>
    /// <param name="dialInitCommand">The initialization command.</param>
    public virtual void setDialInitCommand(string dialInitCommand) {
      // The command string is marshalled to native code as given; any check on its contents
      // happens natively.
      NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_setDialInitCommand(swigCPtr, dialInitCommand);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Returns the GSM Dial command.
    /// </summary>
    /// <returns>The GSM Dial command.</returns>
    public virtual string getDialCommand() {
      string ret = NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_getDialCommand(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Sets the specified GSM Dial command.
    /// </summary>
    /// <param name="dialCommand">The GSM Dial command.</param>
    public virtual void setDialCommand(string dialCommand) {
      NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_setDialCommand(swigCPtr, dialCommand);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Returns the network provider dial-in number.
    /// </summary>
    /// <returns>The network provider's dial-in number.</returns>
    public virtual string getDialInNumber() {
      string ret = NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_getDialInNumber(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Sets the network dial-in number.
    /// </summary>
    /// <param name="dialInNumber">The dial-in number.</param>
    public virtual void setDialInNumber(string dialInNumber) {
      NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_setDialInNumber(swigCPtr, dialInNumber);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Adds a listener to get notifications on the network dial-in status.
    /// </summary>
    /// <param name="listener">The dial-in status listener to add.</param>
    public virtual void addDialInStatusListener(IDialInStatusListenerProxy listener) {
      // The listener is passed by native pointer only, so the caller must keep the managed
      // listener alive while it is registered.
      NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_addDialInStatusListener(swigCPtr, IDialInStatusListenerProxy.GetCPtr(listener));
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

    /// <summary>
    /// Removes a network dial-in status listener.
    /// </summary>
    /// <param name="listener">The dial-in status listener to remove.</param>
    public virtual void removeDialInStatusListener(IDialInStatusListenerProxy listener) {
      // Removal is by native pointer, so the same listener wrapper used to add must be passed.
      NativeBindings.ICorrectionDataSourceGSMBaseSettingsProxy_removeDialInStatusListener(swigCPtr, IDialInStatusListenerProxy.GetCPtr(listener));
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }
  }
}
