/*
 * Wraps an unmanaged one-byte luminance object as an ILuminanceProxy and reads its value with
 * getLuminance. The constructor hands the base class an upcast pointer while this class keeps the
 * original pointer for its own calls, so each layer holds its own handle, and Dispose releases
 * this layer's handle before calling base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IOneByteLuminanceProxy : ILuminanceProxy {
  private HandleRef swigCPtr;

  public IOneByteLuminanceProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IOneByteLuminanceProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IOneByteLuminanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IOneByteLuminanceProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The inherited ownership flag is already false when base.Dispose runs below.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IOneByteLuminanceProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IOneByteLuminanceProxy) {
      IntPtr pointer = ((IOneByteLuminanceProxy)obj).swigCPtr.Handle;
      equal = (this.swigCPtr.Handle.ToInt64() == pointer.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual byte getLuminance() {
    byte ret = BrimetoBrasatecCommonPINVOKE.IOneByteLuminanceProxy_getLuminance(swigCPtr);
    // An error recorded during the call is rethrown here, before the byte is returned.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
