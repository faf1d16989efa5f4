/*
 * Wraps a native RTX quick start interface. Callers follow initialization through listeners or by
 * polling the current state, submit reference coordinates, then complete the initialization or
 * cancel the reference position step. An instance comes from the static lookup on an existing base
 * interface proxy, and every forwarded call rethrows any exception native code left pending.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecRTXQuickStartProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Native pointer for this interface, separate from the upcast pointer the base class holds;
  /// Dispose zeroes it.
  /// </summary>
  private HandleRef swigCPtr;

  internal IBrasatecRTXQuickStartProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IBrasatecRTXQuickStartProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToHandleRef(IBrasatecRTXQuickStartProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecRTXQuickStartProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only for an owning proxy; instances from the lookup are non-owning,
  /// so for them this only clears the handle.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecRTXQuickStartProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Equality and the hash code both follow the native pointer, so two proxies over the same native
  /// object are equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecRTXQuickStartProxy)
      equal = (((IBrasatecRTXQuickStartProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void addRTXInitializationStateListener(IRTXInitializationStateListenerProxy listener) {
    NativeBindings.IBrasatecRTXQuickStartProxy_addRTXInitializationStateListener(swigCPtr, IRTXInitializationStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeRTXInitializationStateListener(IRTXInitializationStateListenerProxy listener) {
    NativeBindings.IBrasatecRTXQuickStartProxy_removeRTXInitializationStateListener(swigCPtr, IRTXInitializationStateListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native integer is cast to the enum unchecked, so an unnamed value still returns as an
  /// RTXInitializationStateProxy.
  /// </summary>
  public virtual RTXInitializationStateProxy getCurrentState() {
    int ret = (int)NativeBindings.IBrasatecRTXQuickStartProxy_getCurrentState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (RTXInitializationStateProxy)ret;
  }

  /// <summary>
  /// Coordinates cross as a HandleRef from CoordinatesProxy.GetHandleRef; the managed coordinates
  /// proxy keeps its ownership.
  /// </summary>
  public virtual void initRTXReferencePosition(CoordinatesProxy coordinates) {
    NativeBindings.IBrasatecRTXQuickStartProxy_initRTXReferencePosition(swigCPtr, CoordinatesProxy.GetHandleRef(coordinates));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void completeInitialization() {
    NativeBindings.IBrasatecRTXQuickStartProxy_completeInitialization(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelInitRTXReferencePosition() {
    NativeBindings.IBrasatecRTXQuickStartProxy_cancelInitRTXReferencePosition(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// A zero pointer from native code gives null; otherwise the proxy is non-owning.
  /// </summary>
  public static IBrasatecRTXQuickStartProxy getBrasatecRTXQuickStart(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecRTXQuickStart_getBrasatecRTXQuickStart(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecRTXQuickStartProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecRTXQuickStartProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
