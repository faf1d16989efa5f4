/*
 * Wraps a native tracking-state listener so native code can call back into C#. The public
 * constructor creates and owns a native object and then connects it. A weak GCHandle is stored in
 * a static table under the native address, but only when a subclass overrides
 * trackingStateChanged. A shared static delegate is given to the native side. When native code
 * calls it, the address is looked up and the managed override gets an event wrapper that does not
 * own the event. Dispose deletes the native object and drops its table entry.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class ITrackingStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When set, this wrapper owns the native object; it is cleared before the delete so the delete
  /// happens at most once.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so registration does not stop the listener from being collected.
  /// </summary>
  private GCHandle SwigGCHandle;

  internal ITrackingStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ITrackingStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITrackingStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.CSharp_delete_ITrackingStateChangedListenerProxy(swigCPtr);
        // The entry is keyed by swigCPtr.Handle, so it must be removed before the handle is
        // cleared below.
        UnregisterDirector();
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is ITrackingStateChangedListenerProxy) && (((ITrackingStateChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }



  public virtual void trackingStateChanged(TrackingStateChangedEventProxy arg0) {
    NativeBindings.CSharp_ITrackingStateChangedListenerProxy_trackingStateChanged(swigCPtr, TrackingStateChangedEventProxy.GetHandleRef(arg0));
    // Any error raised on the native side is rethrown after the call returns.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITrackingStateChangedListenerProxy() : this(NativeBindings.CSharp_new_ITrackingStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Connecting after construction makes swigCPtr.Handle the same key that native callbacks will
    // supply.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    SwigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // A plain instance is not registered, so its callbacks stop at the lookup.
    if (SwigDerivedClassHasMethod("trackingStateChanged", swigMethodTypes0)) {
      lock (swigDelegateTable) {
        swigDelegateTable.Add(swigCPtr.Handle, SwigGCHandle);
      }
    }
    NativeBindings.CSharp_ITrackingStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void UnregisterDirector() {
    lock (swigDelegateTable) {
      swigDelegateTable.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    // The result is true only when the matching method is declared in a subclass; a method
    // declared in this class itself gives false.
    bool hasDerivedMethod = methodInfo.DeclaringType.IsSubclassOf(typeof(ITrackingStateChangedListenerProxy));
    return hasDerivedMethod;
  }

  // Creation if intermediary methods for Swig Directors (calling C# code from C++ ones):
  public delegate void SwigDelegateITrackingStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);
  /// <summary>
  /// A single static delegate serves all instances and stays reachable while native code keeps it.
  /// </summary>
  private static SwigDelegateITrackingStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateITrackingStateChangedListenerProxy_0(SwigDirectortrackingStateChanged);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(TrackingStateChangedEventProxy) };
  /// <summary>
  /// This table is shared across instances and every access is locked.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigDelegateTable = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();


  private static void SwigDirectortrackingStateChanged(IntPtr intPtr, IntPtr arg0) {
    ITrackingStateChangedListenerProxy swigSelf = null;
    lock (swigDelegateTable) {
      GCHandle gch;
      if (!swigDelegateTable.TryGetValue(intPtr, out gch)) return;
      // Target is null once the listener has been collected, and the call below is then skipped.
      swigSelf = (ITrackingStateChangedListenerProxy)gch.Target;
    }
    // The event wrapper is created with false, so it does not delete the native event.
    if (swigSelf != null) swigSelf.trackingStateChanged(new TrackingStateChangedEventProxy(arg0, false));
  }

}

}
