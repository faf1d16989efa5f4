/*
 * Wraps a native observations listener so native code can call back into C#. The public
 * constructor creates and owns a native object, then connects it. A subclass that overrides
 * observationTracked gets a weak GCHandle stored in a static table, keyed by the native address.
 * The native side gets a static delegate. When native code calls that delegate with an address,
 * the table lookup finds the managed object and calls its override with an event wrapper that does
 * not own the event. Dispose deletes the native object and removes the table entry.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class ITrackingObservationsListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// The handle is weak, so the table does not keep the listener alive; once the listener is
  /// collected, Target is null and the callback does nothing.
  /// </summary>
  private GCHandle SwigGCHandle;

  internal ITrackingObservationsListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ITrackingObservationsListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITrackingObservationsListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.CSharp_delete_ITrackingObservationsListenerProxy(swigCPtr);
        // This must run before swigCPtr is reset below, because the entry is removed by that
        // handle; it only runs when this wrapper owned the object.
        UnregisterDirector();
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is ITrackingObservationsListenerProxy) && (((ITrackingObservationsListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }



  public virtual void observationTracked(TrackingObservationsEventProxy arg0) {
    NativeBindings.CSharp_ITrackingObservationsListenerProxy_observationTracked(swigCPtr, TrackingObservationsEventProxy.GetHandleRef(arg0));
    // Native errors are stored during the call and rethrown here after it returns.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITrackingObservationsListenerProxy() : this(NativeBindings.CSharp_new_ITrackingObservationsListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // This runs only after the native object exists, so swigCPtr.Handle is the address that native
    // callbacks will pass back.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    SwigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Only overriding subclasses are registered, so callbacks for a plain instance find no entry
    // and return without calling anything.
    if (SwigDerivedClassHasMethod("observationTracked", swigMethodTypes0)) {
      lock (swigDelegateTable) {
        swigDelegateTable.Add(swigCPtr.Handle, SwigGCHandle);
      }
    }
    NativeBindings.CSharp_ITrackingObservationsListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void UnregisterDirector() {
    lock (swigDelegateTable) {
      swigDelegateTable.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    // For a subclass Foo that overrides observationTracked(TrackingObservationsEventProxy),
    // DeclaringType is Foo and this returns true; for a plain instance, DeclaringType is this
    // class, and IsSubclassOf is false for the same type.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(ITrackingObservationsListenerProxy));
  }

  // Creation if intermediary methods for Swig Directors (calling C# code from C++ ones):
  public delegate void SwigDelegateITrackingObservationsListenerProxy_0(IntPtr intPtr, IntPtr arg0);
  /// <summary>
  /// Being static, this one delegate serves every instance and stays reachable while native code
  /// holds it.
  /// </summary>
  private static SwigDelegateITrackingObservationsListenerProxy_0 swigDelegate0 = new SwigDelegateITrackingObservationsListenerProxy_0(SwigDirectorobservationTracked);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(TrackingObservationsEventProxy) };
  /// <summary>
  /// This table is shared by all instances and locked on every read and write.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigDelegateTable = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();


  private static void SwigDirectorobservationTracked(IntPtr intPtr, IntPtr arg0) {
    ITrackingObservationsListenerProxy swigSelf;
    GCHandle gch;
    lock (swigDelegateTable) {
      // Nothing to call when the handle was never registered or was removed by Dispose.
      if (!swigDelegateTable.TryGetValue(intPtr, out gch)) return;
      swigSelf = (ITrackingObservationsListenerProxy)gch.Target;
    }
    // The false flag leaves the native event owned by the caller.
    if (swigSelf != null) swigSelf.observationTracked(new TrackingObservationsEventProxy(arg0, false));
  }

}

}
