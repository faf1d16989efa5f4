/*
 * Wraps a native single-byte luminance value so managed code can create one, read it and change
 * it. The byte constructor asks native code for a new object and chains to the pointer constructor
 * with ownership set, so that wrapper deletes the object on Dispose or finalization. Wrappers
 * built from an existing pointer own it only when cMemoryOwn is true. Every call rethrows
 * exceptions left pending by native code.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class OneByteLuminanceProxy : IOneByteLuminanceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the upcast pointer and the ownership flag; swigCPtr keeps this type's pointer.
  /// </summary>
  public OneByteLuminanceProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.OneByteLuminanceProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(OneByteLuminanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~OneByteLuminanceProxy() {
    Dispose();
  }

  /// <summary>
  /// The delete runs once, only for an owning wrapper, and then base.Dispose handles the base side.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_OneByteLuminanceProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) { 
    bool equal = false;
    if (obj is OneByteLuminanceProxy) 
      equal = (swigCPtr.Handle == ((OneByteLuminanceProxy)obj).swigCPtr.Handle);

    return equal; 
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// The exception check runs only after the chained constructor has already wrapped the returned
  /// pointer.
  /// </summary>
  public OneByteLuminanceProxy(byte luminance) : this(BrimetoBrasatecCommonPINVOKE.new_OneByteLuminanceProxy(luminance), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public override byte getLuminance() {
    byte ret = BrimetoBrasatecCommonPINVOKE.OneByteLuminanceProxy_getLuminance(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setLuminance(byte luminance) {
    BrimetoBrasatecCommonPINVOKE.OneByteLuminanceProxy_setLuminance(swigCPtr, luminance);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
