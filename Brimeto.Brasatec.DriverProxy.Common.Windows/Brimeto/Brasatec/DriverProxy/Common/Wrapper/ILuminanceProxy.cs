/*
 * Wraps a native luminance object and can convert it to its one-byte form. A proxy owns its native
 * object when the parameterless constructor created it. It only borrows the pointer when that
 * pointer was passed in with cMemoryOwn false. Dispose deletes the native object only in the
 * owning case.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ILuminanceProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Protected so that derived proxies can clear it before base disposal.
  /// </summary>
  protected bool swigCMemOwn;

  public ILuminanceProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ILuminanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILuminanceProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
	if (swigCMemOwn) {
	  swigCMemOwn = false;
	  BrimetoBrasatecCommonPINVOKE.delete_ILuminanceProxy(swigCPtr);
	}
	// Zeroing the handle makes Dispose idempotent. A borrowed pointer is dropped without any
	// native call.
	swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILuminanceProxy)
      equal = (((ILuminanceProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IOneByteLuminanceProxy getOneByteLuminance(ILuminanceProxy luminance) {
    // getCPtr turns a null luminance into a zero pointer for the native call.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ILuminanceProxy_getOneByteLuminance(ILuminanceProxy.getCPtr(luminance));
    // A zero result becomes null. Otherwise the new proxy does not own the native object, so
    // disposing it never deletes that object.
    IOneByteLuminanceProxy ret = (cPtr == IntPtr.Zero) ? null : new IOneByteLuminanceProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ILuminanceProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ILuminanceProxy(), true) {
    // Throws when native construction reported an error, even though the owning handle has already
    // been stored.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
