/*
 * Lets managed code receive streaming state change notifications from native code by subclassing
 * this listener and overriding streamingStateChanged. The parameterless constructor creates an
 * owned native object, registers a weak handle to the instance under its native address, and hands
 * native code one shared static callback. When native code calls back,
 * SwigDirectorstreamingStateChanged finds the address, resolves the weak handle and passes a
 * non-owning event wrapper to the override. Dispose deletes the native object and removes the
 * registration.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public partial class IStreamingStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this instance, so the registration does not keep the listener alive; the
  /// application must hold its own reference for callbacks to keep arriving.
  /// </summary>
  private GCHandle gcHandle;

  public IStreamingStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IStreamingStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IStreamingStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IStreamingStateChangedListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public delegate void SwigDelegateIStreamingStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);
  /// <summary>
  /// Held in a static field so the delegate stays reachable for the life of the process while
  /// native code keeps its function pointer.
  /// </summary>
  private static SwigDelegateIStreamingStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIStreamingStateChangedListenerProxy_0(SwigDirectorstreamingStateChanged);
  private static Type[] SwigMethodTypesstreamingStateChanged = new Type[] { typeof(StreamingStateChangedEventProxy)};
  /// <summary>
  /// Maps native addresses to listener handles. It is shared by all instances and locked on every
  /// access.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigDelegates = new Dictionary<IntPtr, GCHandle>();

  public override bool Equals(object obj) {
    return (obj is IStreamingStateChangedListenerProxy) && ((IStreamingStateChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void streamingStateChanged(StreamingStateChangedEventProxy arg0) {
    BrimetoBrasatecCommonPINVOKE.IStreamingStateChangedListenerProxy_streamingStateChanged(swigCPtr, StreamingStateChangedEventProxy.getCPtr(arg0));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public IStreamingStateChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IStreamingStateChangedListenerProxy(), true) {
    // The native exception check comes before connecting, so a failed construction is never
    // registered.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = this.GetType().GetMethod(methodName, System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, methodTypes, null);
    // True only when the method found is declared in a subclass, that is, overridden; the base
    // class's own method does not count.
    bool hasDerivedMethod = methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IStreamingStateChangedListenerProxy));
    return hasDerivedMethod;
  }

  private void SwigDirectorConnect() {
    GCHandle gcHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    this.gcHandle = gcHandle;
    // Instances that do not override streamingStateChanged are not registered, so callbacks for
    // them return at once. Add throws if the address is already present.
    if (SwigDerivedClassHasMethod("streamingStateChanged", SwigMethodTypesstreamingStateChanged)) {
      lock (swigDelegates) {
        swigDelegates.Add(swigCPtr.Handle, this.gcHandle);
      }
    }
    BrimetoBrasatecCommonPINVOKE.IStreamingStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  /// <summary>
  /// Called from Dispose only when this wrapper owned the native object, after the native delete.
  /// </summary>
  private void SwigDirectorDisconnect() {
    lock (swigDelegates) {
      swigDelegates.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Entry point for native code. It does nothing if the pointer was never registered, has been
  /// removed, or its listener has already been collected.
  /// </summary>
  private static void SwigDirectorstreamingStateChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle gcIStreamingStateChangedListenerProxy;
    lock (swigDelegates) {
      // Only the lookup runs under the dictionary lock; the handler runs outside it.
      if (!swigDelegates.TryGetValue(intPtr, out gcIStreamingStateChangedListenerProxy)) return;
    }
    IStreamingStateChangedListenerProxy listener = (IStreamingStateChangedListenerProxy)gcIStreamingStateChangedListenerProxy.Target;
    if (listener == null) return;
    listener.streamingStateChanged(new StreamingStateChangedEventProxy(arg0, false));
  }


}
}
