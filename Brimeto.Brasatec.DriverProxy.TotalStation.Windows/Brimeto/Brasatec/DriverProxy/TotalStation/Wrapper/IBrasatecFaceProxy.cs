/*
 * Gives managed code access to a native instrument-face object, forwarding each call to
 * NativeBindings with the stored pointer and rethrowing any pending native exception afterwards.
 * Ownership is set at construction and decides whether Dispose deletes the native object.
 * getBrasatecFace derives a non-owning face view from a generic interface proxy.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IBrasatecFaceProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the base interface, and this class keeps the
  /// original pointer for its own calls.
  /// </summary>
  internal IBrasatecFaceProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecFaceProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IBrasatecFaceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecFaceProxy() {
    Dispose();
  }

  public override void Dispose() {
  // Repeated Dispose calls do nothing further once the handle has been cleared to zero.
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        // The flag is reset before the delete, so the native object is freed at most once.
        swigCMemOwn = false;
        NativeBindings.CSharp_delete_IBrasatecFaceProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
      base.Dispose();
  }
}
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecFaceProxy)
      equal = (((IBrasatecFaceProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual InstrumentFaceVector listSupportedInstrumentFaces() {
    // The returned vector owns its native list.
    InstrumentFaceVector ret = new InstrumentFaceVector(NativeBindings.CSharp_IBrasatecFaceProxy_listSupportedInstrumentFaces(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isInstrumentFaceSupported(InstrumentFaceProxy instrumentFace) {
    bool ret = NativeBindings.CSharp_IBrasatecFaceProxy_isInstrumentFaceSupported(swigCPtr, (int)instrumentFace);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual InstrumentFaceProxy getFace() {
    // The native int result is cast straight to the enum without a range check.
    InstrumentFaceProxy ret = (InstrumentFaceProxy)NativeBindings.CSharp_IBrasatecFaceProxy_getFace(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void changeFace() {
    NativeBindings.CSharp_IBrasatecFaceProxy_changeFace(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecFaceProxy getBrasatecFace(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecFaceProxy_getBrasatecFace(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer yields null when the interface has no face view; otherwise the proxy does not
    // own the native object.
    IBrasatecFaceProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecFaceProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
