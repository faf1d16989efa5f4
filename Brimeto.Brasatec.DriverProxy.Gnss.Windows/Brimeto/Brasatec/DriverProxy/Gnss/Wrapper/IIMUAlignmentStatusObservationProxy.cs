/*
 * Reads the IMU alignment status from a native observation and returns the native integer as an
 * IMUAlignmentStatusProxy value, after checking for a pending native error. Lifetime and identity
 * are tied to the raw native pointer, as in the sibling observation proxies.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IIMUAlignmentStatusObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal IIMUAlignmentStatusObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IIMUAlignmentStatusObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IIMUAlignmentStatusObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IIMUAlignmentStatusObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IIMUAlignmentStatusObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IIMUAlignmentStatusObservationProxy)) {
          equal = (((IIMUAlignmentStatusObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode


  public virtual IMUAlignmentStatusProxy getIMUAlignmentStatus() {
    // The native call returns a plain int. The cast below makes no range check, so whatever
    // integer the native side returns is passed on as is.
    int ret = NativeBindings.IIMUAlignmentStatusObservationProxy_getIMUAlignmentStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (IMUAlignmentStatusProxy)ret;
  }

}

}
