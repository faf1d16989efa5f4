/*
 * Exposes an external GSM modem's correction-source settings from native code, extending the GSM
 * base wrapper with a hang-up command. Each accessor passes this level's handle to a native
 * binding and then checks for an exception the native side left pending, so failures surface as
 * managed exceptions rather than return values. Lifetime follows the same owned-pointer rule as
 * the base: Dispose frees this level, then the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;

  /// <summary>
  /// Implementation of ICorrectionDataSourceGsmExternalSettings.
  /// </summary>
  public class ICorrectionDataSourceGSMExternalSettingsProxy : ICorrectionDataSourceGSMBaseSettingsProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// cMemoryOwn decides whether Dispose deletes the native object; a wrapper built with false
    /// only references it and never deletes it here.
    /// </summary>
    internal ICorrectionDataSourceGSMExternalSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionDataSourceGSMExternalSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }

    internal static HandleRef GetHandle(ICorrectionDataSourceGSMExternalSettingsProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }

    /// <summary>
    /// Destructor.
    /// </summary>
    ~ICorrectionDataSourceGSMExternalSettingsProxy() {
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
            NativeBindings.delete_ICorrectionDataSourceGSMExternalSettingsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICorrectionDataSourceGSMExternalSettingsProxy) {
        equal = (((ICorrectionDataSourceGSMExternalSettingsProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
      } 
      
      return equal;
    }

    public override int GetHashCode() {
      return (int)this.swigCPtr.Handle.ToInt64();
    }

    /// <summary>
    /// Returns the GSM hangup command.
    /// </summary>
    /// <returns>The GSM hangup command.</returns>
    public virtual string getHangUpCommand() {
      string ret = NativeBindings.ICorrectionDataSourceGSMExternalSettingsProxy_getHangUpCommand(swigCPtr);
      // The string is read before the check, but if a native exception is pending it is thrown and
      // the value just read is discarded.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    /// <summary>
    /// Sets the specified GSM hangup command.
    /// </summary>
    /// <param name="hangupCommand">The GSM hangup command.</param>
    public virtual void setHangUpCommand(string hangupCommand) {
      NativeBindings.ICorrectionDataSourceGSMExternalSettingsProxy_setHangUpCommand(swigCPtr, hangupCommand);
      // A native failure recorded during the set is raised here; otherwise the call returns with
      // no value to confirm the command was stored.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }
  }
}
