/*
 * Wraps a native startup-configuration interface for managed code. Callers can list the supported
 * startup modes, test whether a single mode is supported, and read or set the current mode through
 * BrimetoBrasatecCommonPINVOKE. A caller gets an instance from getBrasatecStartupConfiguration by
 * passing a general IBrasatecInterfaceProxy. It returns null on a zero pointer, and the wrapper it
 * returns does not own the native object. Modes cross the boundary as ints. After each native
 * call, the code rethrows any exception left in SWIGPendingException.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;

public class IBrasatecStartupConfigurationProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecStartupConfigurationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // Stores the pointer before the upcast, separate from the base class's copy.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecStartupConfigurationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecStartupConfigurationProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only while swigCMemOwn is true and clears the flag before the
  /// delete, so calling again, or finalizing after an explicit Dispose, does no second delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecStartupConfigurationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
     IBrasatecStartupConfigurationProxy p = obj as IBrasatecStartupConfigurationProxy;
     if (p == null)
       return false;
     // Two wrappers are equal when both hold the same native address.
     return this.swigCPtr.Handle.ToInt64() == ((IBrasatecStartupConfigurationProxy) obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
      return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual StartupModeVector listSupportedStartupModes() {
    // The returned vector owns its native memory, so disposing it frees the list.
    StartupModeVector ret = new StartupModeVector(BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_listSupportedStartupModes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isSupported(StartupModeProxy mode) {
    // Takes the mode as its underlying int value.
    bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_isSupported(swigCPtr, (int)mode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual StartupModeProxy getStartupMode() {
    // Casts the native int straight to StartupModeProxy. A value that matches no enum member stays
    // as an undefined enum value rather than causing an error.
    StartupModeProxy ret = (StartupModeProxy)BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_getStartupMode(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setStartupMode(StartupModeProxy mode) {
    // Any native rejection of the mode arrives as the exception thrown on the next line.
    BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_setStartupMode(swigCPtr, (int)mode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public static IBrasatecStartupConfigurationProxy getBrasatecStartupConfiguration(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecStartupConfigurationProxy_getBrasatecStartupConfiguration(IBrasatecInterfaceProxy.getCPtr(iObj));
    // Non-owning wrapper, or null when the native lookup finds nothing.
    IBrasatecStartupConfigurationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecStartupConfigurationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
