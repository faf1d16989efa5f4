/*
 * Exposes a native display object to managed code by forwarding each call to NativeBindings with
 * the stored native pointer. After every native call the code checks
 * NativeBindings.PendingException and rethrows any error the native side recorded, so failures
 * surface as managed exceptions from the calling method. Whether the proxy owns its native object
 * is fixed at construction, and Dispose frees the native object only when it does. Instances come
 * from getBrasatecDisplayBeta, which converts a generic interface proxy into this display view.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IBrasatecDisplayBetaProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Pointer to the native object as this derived type, kept apart from the base class's pointer,
  /// which may hold a different address.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the pointer converted to the base interface, while this class keeps
  /// the unconverted pointer for its own native calls.
  /// </summary>
  internal IBrasatecDisplayBetaProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecDisplayBetaProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IBrasatecDisplayBetaProxy obj) {
    // A null proxy becomes a zero handle, so the native call receives a null pointer instead of
    // the code throwing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecDisplayBetaProxy() {
    Dispose();
  }

  public override void Dispose() {
  // Locking makes concurrent or repeated Dispose calls run one at a time; after the first call the
  // handle is zero and the native delete is skipped.
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      // Clearing the flag before deleting means a second pass can never free the same native
      // object twice.
      if (swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.CSharp_delete_IBrasatecDisplayBetaProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    // The object is already released, so the finalizer need not run again.
    GC.SuppressFinalize(this);
      base.Dispose();
  }
}
  public override bool Equals(object obj) {
    bool equal = false;
    // Two proxies are equal when they wrap the same native address, even if only one of them owns
    // it.
    if (obj is IBrasatecDisplayBetaProxy)
      equal = (((IBrasatecDisplayBetaProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Derived from the same handle Equals compares, so proxies that are equal always hash alike.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual IButtonListenerProxy getDefaultButtonListener() {
    // Wrapped with ownership false, so disposing this listener proxy leaves the native listener
    // alive.
    IButtonListenerProxy ret = new IButtonListenerProxy(NativeBindings.CSharp_IBrasatecDisplayBetaProxy_getDefaultButtonListener(swigCPtr), false);
    // The native side records a failure instead of throwing across the boundary; the code takes it
    // here and rethrows it.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setButtonListener(IButtonListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecDisplayBetaProxy_setButtonListener(swigCPtr, IButtonListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual DisplayElementTypeVector listSupportedElementTypes() {
    // Ownership true: the caller's vector frees the native list when it is disposed.
    DisplayElementTypeVector ret = new DisplayElementTypeVector(NativeBindings.CSharp_IBrasatecDisplayBetaProxy_listSupportedElementTypes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(DisplayElementTypeProxy type) {
    // The enum goes across as its int value; this overload and the ButtonTypeProxy one call
    // different native entry points.
    bool ret = NativeBindings.CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_0(swigCPtr, (int)type);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ButtonTypeVector listSupportedButtonTypes() {
    ButtonTypeVector ret = new ButtonTypeVector(NativeBindings.CSharp_IBrasatecDisplayBetaProxy_listSupportedButtonTypes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(ButtonTypeProxy type) {
    bool ret = NativeBindings.CSharp_IBrasatecDisplayBetaProxy_isSupported__SWIG_1(swigCPtr, (int)type);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IDisplayElementProxy createDisplayElement(DisplayElementTypeProxy type) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecDisplayBetaProxy_createDisplayElement(swigCPtr, (int)type);
    // A zero pointer means the native side created nothing, and the caller gets null; otherwise
    // the new element is owned by the returned proxy.
    IDisplayElementProxy ret = (cPtr == IntPtr.Zero) ? null : new IDisplayElementProxy(cPtr, true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void updateDisplay(DisplayElementVector displayElements) {
    // A null vector is passed on as a zero pointer.
    NativeBindings.CSharp_IBrasatecDisplayBetaProxy_updateDisplay(swigCPtr, DisplayElementVector.GetCPtr(displayElements));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void clearDisplay() {
    NativeBindings.CSharp_IBrasatecDisplayBetaProxy_clearDisplay(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual bool getIllumination() {
    bool ret = NativeBindings.CSharp_IBrasatecDisplayBetaProxy_getIllumination(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setIllumination(bool on) {
    NativeBindings.CSharp_IBrasatecDisplayBetaProxy_setIllumination(swigCPtr, on);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecDisplayBetaProxy getBrasatecDisplayBeta(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecDisplayBetaProxy_getBrasatecDisplayBeta(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // Zero means the interface has no display view and the result is null; otherwise the proxy is
    // non-owning, so disposing it does not delete the object that iObj wraps.
    IBrasatecDisplayBetaProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecDisplayBetaProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
