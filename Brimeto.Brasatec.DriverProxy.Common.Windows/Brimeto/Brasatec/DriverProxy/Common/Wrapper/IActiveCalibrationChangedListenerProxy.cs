/*
 * Lets managed code receive active calibration type change events raised by native code. The
 * parameterless constructor builds a native listener that this object owns and connects it: one
 * static callback delegate is handed to native code, and if a subclass overrides
 * activeCalibrationTypeChanged, the native address is mapped to a weak handle on this listener in
 * a static dictionary. When native code fires the event it calls the static callback with that
 * address, which finds the listener and calls its override. Dispose deletes the native listener
 * and removes the mapping.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public partial class IActiveCalibrationChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this listener that is stored in the dictionary; being weak, it does not keep
  /// the listener from being collected.
  /// </summary>
  private GCHandle gCHandle;

  public IActiveCalibrationChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IActiveCalibrationChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IActiveCalibrationChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IActiveCalibrationChangedListenerProxy(swigCPtr);
          // Removes the address mapping so later callbacks for this address are no longer routed
          // to this listener.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return this == obj || obj is IActiveCalibrationChangedListenerProxy && ((IActiveCalibrationChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public IActiveCalibrationChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IActiveCalibrationChangedListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // Connects only after the pending-exception check, so a failed native construction is never
    // registered.
    SwigDirectorConnect();
  }

  public virtual void activeCalibrationTypeChanged(CalibrationTypeEventProxy calibrationTypeEvent) {
    // The base implementation forwards the event to native code; subclasses override it to handle
    // the event themselves.
    BrimetoBrasatecCommonPINVOKE.IActiveCalibrationChangedListenerProxy_activeCalibrationTypeChanged(swigCPtr, CalibrationTypeEventProxy.getCPtr(calibrationTypeEvent));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public delegate void SwigDelegateIActiveCalibrationChangedListenerProxy_0(IntPtr intPtr, IntPtr calibrationTypeEvent);
  /// <summary>
  /// Held in a static field so the one delegate passed to native code on every connect stays
  /// reachable while the type is loaded.
  /// </summary>
  private static SwigDelegateIActiveCalibrationChangedListenerProxy_0 SwigDelegateIActiveCalibrationChangedListenerProxy_0HandlerDelegate = new SwigDelegateIActiveCalibrationChangedListenerProxy_0(SwigDirectorActiveCalibrationTypeChanged);
  /// <summary>
  /// Parameter types used to look up an override with exactly this signature.
  /// </summary>
  private static Type[] SwigDelegateIActiveCalibrationChangedListenerProxy_0HandlerTypes = new Type[] { typeof(CalibrationTypeEventProxy) };
  /// <summary>
  /// Maps each connected native address to its listener's weak handle; it is shared by all
  /// listeners, so every access locks it.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> IActiveCalibrationChangedListenerProxyHandles = new Dictionary<IntPtr, GCHandle>();  
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    // Example: for a subclass that overrides the method, DeclaringType is that subclass and the
    // result is true; with no override it is this class, which is not a subclass of itself, so the
    // result is false.
    bool hasDerivedMethod = methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IActiveCalibrationChangedListenerProxy));
    return hasDerivedMethod;
  }

  private void SwigDirectorConnect() {
    this.gCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("activeCalibrationTypeChanged", SwigDelegateIActiveCalibrationChangedListenerProxy_0HandlerTypes)) {
      lock (IActiveCalibrationChangedListenerProxyHandles) {
        // Dictionary.Add throws if this address is already registered.
        IActiveCalibrationChangedListenerProxyHandles.Add(swigCPtr.Handle, gCHandle);
      }
    }
    // The delegate is connected even when no override was found; callbacks for this address then
    // find no entry and return early.
    BrimetoBrasatecCommonPINVOKE.IActiveCalibrationChangedListenerProxy_director_connect(swigCPtr, SwigDelegateIActiveCalibrationChangedListenerProxy_0HandlerDelegate);
  }

  private void SwigDirectorDisconnect() {
    lock (IActiveCalibrationChangedListenerProxyHandles) {
      IActiveCalibrationChangedListenerProxyHandles.Remove(swigCPtr.Handle);
    }
  }

  private static void SwigDirectorActiveCalibrationTypeChanged(IntPtr intPtr, IntPtr calibrationTypeEvent) {
    GCHandle gCHandle;
    lock (IActiveCalibrationChangedListenerProxyHandles) {
      // The pointer may never have been registered or may already be disconnected, and Target
      // is null once the weak handle's listener is collected; the event is skipped in those cases.
      // Only the lookup runs under the lock.
      if (!IActiveCalibrationChangedListenerProxyHandles.TryGetValue(intPtr, out gCHandle)) return;
    }
    IActiveCalibrationChangedListenerProxy listener = (IActiveCalibrationChangedListenerProxy)gCHandle.Target;
    if (listener == null) return;
    // The event proxy is created without ownership, so disposing it leaves the native event object
    // alone.
    listener.activeCalibrationTypeChanged(new CalibrationTypeEventProxy(calibrationTypeEvent, false));
  }

}

}
