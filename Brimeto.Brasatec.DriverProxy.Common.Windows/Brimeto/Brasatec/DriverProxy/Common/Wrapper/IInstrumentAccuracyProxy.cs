/*
 * Wraps a native instrument accuracy object as the root of its proxy chain, holding the ownership
 * flag that subclasses inherit. The parameterless constructor creates a native object and owns it,
 * while the pointer constructor wraps an existing one with the ownership the caller states.
 * Dispose or the finalizer deletes the native object only when owned.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IInstrumentAccuracyProxy : IDisposable {
  private HandleRef swigCPtr;

  /// <summary>
  /// Protected so derived classes can read and clear it; true means Dispose deletes the native
  /// object.
  /// </summary>
  protected bool swigCMemOwn;

  public IInstrumentAccuracyProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IInstrumentAccuracyProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IInstrumentAccuracyProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The pointer is zeroed even when not owned, so after Dispose the proxy refers to nothing
      // and a repeat call does nothing.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_IInstrumentAccuracyProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IInstrumentAccuracyProxy)
      equal = (((IInstrumentAccuracyProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public IInstrumentAccuracyProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IInstrumentAccuracyProxy(), true) {
    // The pointer is already stored and owned when this check runs, so if a pending native error
    // is thrown here, the finalizer's Dispose still deletes any non-zero pointer returned.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
