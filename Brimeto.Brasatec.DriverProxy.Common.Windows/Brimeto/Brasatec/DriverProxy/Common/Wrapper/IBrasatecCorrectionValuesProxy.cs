/*
 * Wraps a native correction-values object so callers can ask whether a correction value type is
 * supported and fetch the instrument error for that type. Enum arguments cross the boundary as
 * int, and each call rethrows any native exception left pending. getBrasatecCorrectionValues
 * obtains the wrapper from a generic IBrasatecInterfaceProxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IBrasatecCorrectionValuesProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecCorrectionValuesProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecCorrectionValuesProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecCorrectionValuesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecCorrectionValuesProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only when owned and only once, zeroes this handle, and then lets the
  /// base release its pointer; suppressing finalization stops a later second pass.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecCorrectionValuesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
    bool equal = false;
    if (obj is IBrasatecCorrectionValuesProxy) {
      IBrasatecCorrectionValuesProxy p = (IBrasatecCorrectionValuesProxy)obj;
      equal = (p != null) && (swigCPtr.Handle == p.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool isSupported(CorrectionValueTypeProxy correctionValueType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecCorrectionValuesProxy_isSupported(swigCPtr, (int)correctionValueType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual IInstrumentErrorProxy getError(CorrectionValueTypeProxy correctionValueType) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecCorrectionValuesProxy_getError(swigCPtr, (int)correctionValueType);
    // A zero pointer from the native side gives null; otherwise the error wrapper is created
    // without ownership, so disposing it leaves the native object alive.
    IInstrumentErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new IInstrumentErrorProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecCorrectionValuesProxy getBrasatecCorrectionValues(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecCorrectionValuesProxy_getBrasatecCorrectionValues(IBrasatecInterfaceProxy.getCPtr(iObj));
    // Returns null when the object does not expose correction values; otherwise the result is a
    // wrapper that does not own the native object.
    IBrasatecCorrectionValuesProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecCorrectionValuesProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}
}
