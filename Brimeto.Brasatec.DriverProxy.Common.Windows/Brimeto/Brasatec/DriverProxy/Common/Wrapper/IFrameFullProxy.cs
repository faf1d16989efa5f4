/*
 * Wraps a native full frame on top of IFrameProxy and adds no operations of its own. Dispose
 * deletes the native object only while this wrapper still owns it, then clears its pointer,
 * suppresses finalization and runs the base Dispose. All of this happens under a lock on the
 * instance, so concurrent Dispose calls cannot interleave.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
  public class IFrameFullProxy : IFrameProxy {
    private HandleRef swigCPtr;

    public IFrameFullProxy (IntPtr cPtr, bool cMemoryOwn) : base (BrimetoBrasatecCommonPINVOKE.IFrameFullProxy_SWIGUpcast(cPtr), cMemoryOwn) {    
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    public static HandleRef getCPtr(IFrameFullProxy obj) {
      return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
    }
    
    ~IFrameFullProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_IFrameFullProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }

    public override bool Equals(object obj) {
      // Equality is by native address, so a new wrapper over the same pointer matches this one.
      return (obj is IFrameFullProxy) ? swigCPtr.Handle.ToInt64() == ((IFrameFullProxy)obj).swigCPtr.Handle.ToInt64() : false;
    }
    
    public override int GetHashCode() {
      return (int)swigCPtr.Handle.ToInt64();
    }

  }
}
