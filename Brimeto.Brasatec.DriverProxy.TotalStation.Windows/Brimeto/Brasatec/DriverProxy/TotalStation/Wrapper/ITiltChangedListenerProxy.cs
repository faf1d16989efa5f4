/*
 * Wraps a native tilt-changed listener so managed code can call it and also receive its callbacks.
 * The public constructor creates and owns a native listener, then connects it. A weak handle to
 * this wrapper goes into a static map keyed by the native address, and one shared static delegate
 * is given to native code. A native callback uses the map to find the wrapper and runs its virtual
 * tiltChanged, so a subclass override gets the event. Dispose deletes an owned listener and drops
 * its map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public partial class ITiltChangedListenerProxy : global::System.IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;

  internal ITiltChangedListenerProxy(nint cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ITiltChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ITiltChangedListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if ((object)this == obj)
    {
      return true;
    }
    var other = obj as ITiltChangedListenerProxy;

    if( other == null )
    {
        return false;
    }

    return (swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual void tiltChanged(TiltChangedEventProxy tiltChangedEvent) {
    NativeBindings.ITiltChangedListenerProxy_tiltChanged(swigCPtr, TiltChangedEventProxy.getCPtr(tiltChangedEvent));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITiltChangedListenerProxy() : this(NativeBindings.new_ITiltChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // The map entry is added only when this check passes for tiltChanged taking a
    // TiltChangedEventProxy. Otherwise the callback finds no entry for this address and returns
    // without doing anything.
    if (SwigDerivedClassHasMethod("tiltChanged", SwigMethodTypes)) {
      lock(swigMethodMap0)
      {
          swigMethodMap0.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeBindings.ITiltChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  

  // Delegate via dictionary
  private static void SwigDirectortiltChanged(System.IntPtr intPtr, System.IntPtr tiltChangedEvent) {
    GCHandle gch;
    lock(swigMethodMap0)
    {
        if (!swigMethodMap0.TryGetValue(intPtr, out gch))
            return;
    }
    // The handle is weak, so Target is null once the wrapper has been collected, and the event is
    // then dropped. The event wrapper is built without ownership, so disposing it leaves the
    // native event alone.
    var target = gch.Target as ITiltChangedListenerProxy;
    if (target != null) target.tiltChanged(new TiltChangedEventProxy(tiltChangedEvent, false));
  }
  

  private void SwigDirectorDisconnect() {
    lock(swigMethodMap0)
    {
        // Dispose calls this before zeroing swigCPtr, because the entry is keyed by that address
        // and could not be found afterwards.
        swigMethodMap0.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Held in a static field so the delegate stays reachable for as long as native code may call it.
  /// </summary>
  private static SwigDelegateITiltChangedListenerProxy_0 swigDelegate0 = new SwigDelegateITiltChangedListenerProxy_0 (SwigDirectortiltChanged);
  private static Type[] SwigMethodTypes = new Type[] { typeof(TiltChangedEventProxy) };
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle> swigMethodMap0 = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, GCHandle>();
  public delegate void SwigDelegateITiltChangedListenerProxy_0(System.IntPtr intPtr, System.IntPtr tiltChangedEvent);
}

}
