/*
 * Wraps a native RTX initialization-state listener so managed code can call it and also receive
 * its callbacks. The public constructor creates a native object that this wrapper owns. Subscribe
 * then files a weak handle under the native pointer in a static map and connects one shared static
 * delegate. Native callbacks find the wrapper through that map and reach its virtual
 * onRTXInitializationStateUpdate. Dispose deletes the owned object and drops the map entry.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public partial class IRTXInitializationStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal IRTXInitializationStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRTXInitializationStateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTXInitializationStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Unsubscribe still uses the old native pointer as the map key, so it must run before
          // the handle is reset below.
          NativeBindings.delete_IRTXInitializationStateListenerProxy(swigCPtr);
          Unsubscribe();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (this == obj) return true;
    IRTXInitializationStateListenerProxy rhs = obj as IRTXInitializationStateListenerProxy;
    if (rhs == null) return false;
    if(this.swigCPtr.Handle.ToInt64() != rhs.swigCPtr.Handle.ToInt64()) return false;
    return true;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void onRTXInitializationStateUpdate(RTXInitializationStateUpdateProxy rtxInitializationStateUpdate) {
    NativeBindings.IRTXInitializationStateListenerProxy_onRTXInitializationStateUpdate(swigCPtr, RTXInitializationStateUpdateProxy.GetCPtr(rtxInitializationStateUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native object is owned, so Dispose deletes it. Wrappers built through the internal
  /// constructor never call Subscribe.
  /// </summary>
  public IRTXInitializationStateListenerProxy() : this(NativeBindings.new_IRTXInitializationStateListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    Subscribe();
  }

  private void Subscribe()
  {
    // A weak handle lets the static map point to the wrapper without keeping it alive. Once the
    // wrapper is collected, Target returns null.
    System.Runtime.InteropServices.GCHandle gcHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    mGCHandle = gcHandle;

    // The entry is added only when SwigDerivedClassHasMethod returns true for this name and
    // parameter list. Dictionary.Add throws if the pointer is already a key.
    if(SwigDerivedClassHasMethod("onRTXInitializationStateUpdate", swigMethodTypes0))
    {
      lock (mGCHandleMap)
      {
        mGCHandleMap.Add(swigCPtr.Handle, mGCHandle);
      }
    }
    NativeBindings.IRTXInitializationStateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }
  private void Unsubscribe()
  {
    lock (mGCHandleMap)
    {
      mGCHandleMap.Remove(swigCPtr.Handle);
    }
  }

  private static void SwigDirectorOnRTXInitializationStateUpdate(IntPtr intPtr, IntPtr rtxInitializationStateUpdate) {
    GCHandle obj;
    lock (mGCHandleMap)
    {
      // A native pointer without a registered wrapper, or a collected wrapper, is skipped.
      if (!mGCHandleMap.TryGetValue(intPtr, out obj)) return;
    }
    IRTXInitializationStateListenerProxy target = obj.Target as IRTXInitializationStateListenerProxy;
    // The update wrapper is built with cMemoryOwn false, so disposing it never deletes the native
    // update object.
    if (target != null) target.onRTXInitializationStateUpdate(new RTXInitializationStateUpdateProxy(rtxInitializationStateUpdate, false));
  }


  /// <summary>
  /// Held in a static field so that the one delegate handed to native code stays reachable for the
  /// life of the type.
  /// </summary>
  private static SwigDelegateIRTXInitializationStateListenerProxy_0 swigDelegate0 = new SwigDelegateIRTXInitializationStateListenerProxy_0(SwigDirectorOnRTXInitializationStateUpdate);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(RTXInitializationStateUpdateProxy) };
  private GCHandle mGCHandle;
  private static Dictionary<IntPtr, GCHandle> mGCHandleMap = new Dictionary<IntPtr, GCHandle>();
  public delegate void SwigDelegateIRTXInitializationStateListenerProxy_0(IntPtr intPtr, IntPtr rtxInitializationStateUpdate);

}

}
