/*
 * Wraps a native instrument error object as a root proxy that owns or borrows its native pointer.
 * Instances are passed to native code through getCPtr, as getImuCenteringAlignmentError does with
 * its IInstrumentErrorProxy overload. Dispose deletes the native object only when owned, then
 * clears the pointer so later calls do nothing.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IInstrumentErrorProxy : IDisposable {
  private HandleRef swigCPtr;

  protected bool swigCMemOwn;

  public IInstrumentErrorProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IInstrumentErrorProxy obj) {
    // Callers hand this handle straight to native functions; a null proxy becomes a zero handle.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IInstrumentErrorProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The flag is cleared before the delete, so re-entry through the finalizer finds nothing
      // left to free.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_IInstrumentErrorProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Compares native addresses, so a borrowed proxy and an owning proxy over the same object are
    // equal.
    if (obj is IInstrumentErrorProxy)
      equal = (((IInstrumentErrorProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public IInstrumentErrorProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IInstrumentErrorProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
