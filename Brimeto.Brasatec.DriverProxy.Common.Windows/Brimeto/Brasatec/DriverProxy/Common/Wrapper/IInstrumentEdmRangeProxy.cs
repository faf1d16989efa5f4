/*
 * Wraps a native instrument EDM range object as a root proxy with its own ownership flag. A proxy
 * either creates and owns a new native object or wraps an existing pointer. Dispose, called
 * directly or by the finalizer, deletes only what it owns and then detaches.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IInstrumentEdmRangeProxy : IDisposable {
  private HandleRef swigCPtr;

  protected bool swigCMemOwn;

  /// <summary>
  /// Pass cMemoryOwn as true only when this proxy should delete the object; Dispose then deletes it
  /// exactly once.
  /// </summary>
  public IInstrumentEdmRangeProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IInstrumentEdmRangeProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IInstrumentEdmRangeProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // Both conditions must hold: a zero pointer or a borrowed object is never deleted here.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_IInstrumentEdmRangeProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IInstrumentEdmRangeProxy)
      equal = (((IInstrumentEdmRangeProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // A disposed proxy hashes to 0, since its handle has been reset to zero.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public IInstrumentEdmRangeProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IInstrumentEdmRangeProxy(), true) {
    // Native construction errors surface here as a rethrown pending exception after the pointer is
    // stored.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
