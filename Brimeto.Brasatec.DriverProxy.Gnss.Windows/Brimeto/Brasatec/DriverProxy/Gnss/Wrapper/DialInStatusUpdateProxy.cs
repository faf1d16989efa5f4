/*
 * Wraps a native dial-in status update that carries a single modem dial status, passed to and from
 * native code as an int and cast back to the enum on return. Ownership, disposal and the
 * pending-exception check after each native call follow the same rules as the other wrappers here.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class DialInStatusUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal DialInStatusUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(DialInStatusUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~DialInStatusUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_DialInStatusUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two wrappers are equal when they hold the same native pointer, even if only one of them owns
  /// it; after Dispose, disposed wrappers all compare equal through their zeroed handle.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is DialInStatusUpdateProxy)
      equal = (((DialInStatusUpdateProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Wrappers built with this constructor own the new native object and must be disposed, or
  /// finalized, to free it.
  /// </summary>
  public DialInStatusUpdateProxy(GSMModemDialStatusProxy status) : this(NativeBindings.new_DialInStatusUpdateProxy((int)status), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public GSMModemDialStatusProxy getStatus() {
    GSMModemDialStatusProxy ret = (GSMModemDialStatusProxy)NativeBindings.DialInStatusUpdateProxy_getStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
