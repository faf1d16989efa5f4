/*
 * Wraps a native status-update object that carries one GPRSNtripStartStatusProxy value, keeping
 * its native pointer in swigCPtr next to an ownership flag. The public constructor creates the
 * native object and owns it, and getStatus reads the value back through NativeBindings. Dispose or
 * the finalizer deletes the native object at most once. After each native call, any exception
 * NativeBindings left pending is taken and rethrown as a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class RTKConnectionStatusUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal RTKConnectionStatusUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(RTKConnectionStatusUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~RTKConnectionStatusUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          // The flag is cleared before the native delete runs, so a later Dispose or finalizer run
          // cannot delete the same object again.
          swigCMemOwn = false;
          NativeBindings.delete_RTKConnectionStatusUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is RTKConnectionStatusUpdateProxy)
      equal = (((RTKConnectionStatusUpdateProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public RTKConnectionStatusUpdateProxy(GPRSNtripStartStatusProxy status) : this(NativeBindings.new_RTKConnectionStatusUpdateProxy((int)status), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public GPRSNtripStartStatusProxy getStatus() {
    int ret = NativeBindings.RTKConnectionStatusUpdateProxy_getStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The int is cast straight to the enum, and C# does no range check here, so a native value
    // with no matching name comes back as an unnamed enum value.
    return (GPRSNtripStartStatusProxy)ret;
  }

}

}
