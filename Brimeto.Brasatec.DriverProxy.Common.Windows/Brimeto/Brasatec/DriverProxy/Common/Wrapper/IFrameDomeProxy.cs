/*
 * Wraps a native dome-shaped frame on top of IFrameProxy and adds a getter and setter for its
 * vertical angle. Each native call is followed by a pending-exception check, so a native failure
 * surfaces as a managed exception instead of a stale or default value. Disposal clears this
 * level's pointer and then hands on to the base.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFrameDomeProxy : IFrameProxy {
    private HandleRef swigCPtr;

    /// <summary>
    /// The base receives the upcast address while swigCPtr keeps the dome's own, so the angle calls
    /// pass the pointer their native functions expect.
    /// </summary>
    public IFrameDomeProxy (IntPtr cPtr, bool cMemoryOwn) : base (BrimetoBrasatecCommonPINVOKE.IFrameDomeProxy_SWIGUpcast(cPtr), cMemoryOwn) {    
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFrameDomeProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFrameDomeProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFrameDomeProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      // Null or a non-dome object yields false; two separate wrappers around the same native dome
      // compare equal.
      return (obj is IFrameDomeProxy) ? swigCPtr.Handle.ToInt64() == ((IFrameDomeProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

    public virtual double getVerticalAngle() {
      double ret = BrimetoBrasatecCommonPINVOKE.IFrameDomeProxy_getVerticalAngle(swigCPtr);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    }

    public virtual void setVerticalAngle(double vertricalAngle) {
      BrimetoBrasatecCommonPINVOKE.IFrameDomeProxy_setVerticalAngle(swigCPtr, vertricalAngle);
      if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    }
  }
}
