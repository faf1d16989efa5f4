/*
 * Lets managed code receive turn-to state change notifications from native code by subclassing
 * this listener. The public constructor creates a native listener. If the subclass overrides
 * turnToStateChanged, it records a weak handle to this object in a static map keyed by the native
 * pointer, and then gives the native side one shared static delegate. When native code fires,
 * SwigDirectorturnToStateChanged looks up the pointer, resolves the managed instance and calls its
 * virtual turnToStateChanged. Dispose deletes the native listener and then drops the map entry.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
public partial class ITurnToStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// The handle is weak, so the static map does not keep the listener alive; once the listener is
  /// collected, Target is null and callbacks are skipped.
  /// </summary>
  private GCHandle dictHandle;

  internal ITurnToStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ITurnToStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITurnToStateChangedListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Only an owning wrapper removes its directory entry; a non-owning wrapper never added one
  /// through SwigDirectorConnect.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITurnToStateChangedListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ITurnToStateChangedListenerProxy)
      equal = (((ITurnToStateChangedListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void turnToStateChanged(TurnToStateChangedEventProxy turnToStateChangedEvent) {
    NativeBindings.CSharp_ITurnToStateChangedListenerProxy_turnToStateChanged(swigCPtr, TurnToStateChangedEventProxy.GetStateChangedHandle(turnToStateChangedEvent));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITurnToStateChangedListenerProxy() : this(NativeBindings.CSharp_new_ITurnToStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    dictHandle = GCHandle.Alloc(this, System.Runtime.InteropServices.GCHandleType.Weak);
    // Without an override no entry is added, so native callbacks for this pointer find nothing and
    // return early.
    if (SwigDerivedClassHasMethod("turnToStateChanged", swigMethodTypes0)) {
      lock (swigDirectorReferences) {
        swigDirectorReferences.Add(swigCPtr.Handle, dictHandle);
      }
    }
    NativeBindings.CSharp_ITurnToStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock (swigDirectorReferences) {
      swigDirectorReferences.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// One static delegate serves every instance, and the static field keeps it reachable for as long
  /// as native code may call it.
  /// </summary>
  private static StateChangedDelegate swigDelegate0 = new StateChangedDelegate(SwigDirectorturnToStateChanged);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(TurnToStateChangedEventProxy) };
  private static Dictionary<IntPtr,GCHandle> swigDirectorReferences = new Dictionary<IntPtr,GCHandle>();

  private static void SwigDirectorturnToStateChanged(IntPtr intPtr, IntPtr turnToStateChangedEvent) {
    GCHandle gch;
    lock (swigDirectorReferences) {
      // The lock covers only the lookup, so the handler below runs without holding the map lock.
      if (!swigDirectorReferences.TryGetValue(intPtr, out gch)) return;
    }
    ITurnToStateChangedListenerProxy target = (ITurnToStateChangedListenerProxy)gch.Target;
    // The event wrapper is created non-owning, so disposing it will not delete the native event.
    if (target != null) target.turnToStateChanged((new TurnToStateChangedEventProxy(turnToStateChangedEvent, false)));
  }

  public delegate void StateChangedDelegate(IntPtr intPtr, IntPtr turnToStateChangedEvent);
}

}
