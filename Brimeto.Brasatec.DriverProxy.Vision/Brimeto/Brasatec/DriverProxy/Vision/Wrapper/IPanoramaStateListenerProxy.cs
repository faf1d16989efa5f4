/*
 * Wraps a native panorama state listener so managed code can call it and also receive its
 * callbacks. The default constructor creates and owns a native listener, then connects one static
 * callback delegate to it. If the runtime type overrides onPanoramaStateChange, the instance is
 * also recorded in a static map keyed by the native pointer. The native side calls the static
 * delegate with that pointer, which finds the managed instance through a weak handle and invokes
 * its override. Dispose deletes an owned native object and drops its map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class IPanoramaStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// The handle is weak, so the wrapper can still be collected while it sits in the static map; the
  /// callback then sees a null Target.
  /// </summary>
  private GCHandle swigDelegateGCHandle;
  /// <summary>
  /// Held in a static field so the delegate handed to native code stays reachable for as long as
  /// the type is loaded.
  /// </summary>
  private static StateChangeCallback swigDelegate0;
  /* Create maps containing information about declared methods in the API and its implementation. */
  private static System.Type[] methodTypeList_0 = {typeof(PanoramaStateUpdateEventProxy)};
  /// <summary>
  /// Maps each registered native listener pointer to a weak handle on its managed wrapper; every
  /// access locks the map itself.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigObjectInstanceMap =
    new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();

  public IPanoramaStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPanoramaStateListenerProxy obj) {
    // A null wrapper maps to a zero handle, so native calls receive a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramaStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // After the first call the handle is zero, so repeat calls, including the finalizer's, only
      // run SuppressFinalize again.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Cleared before the delete, so ownership is given up exactly once.
          swigCMemOwn = false;
          NativeMethods.delete_IPanoramaStateListenerProxy(swigCPtr);
          // Must run before the handle is reset below, because the map entry is keyed by the
          // current native pointer.
          RemoveInstanceFromMap();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(Object obj) {
    if (obj == null) {
      return false;
    }
    IPanoramaStateListenerProxy p = obj as IPanoramaStateListenerProxy;
    if ((System.Object)p != null) {
	  // Two wrappers are equal when they point at the same native object, even if they are
	  // different managed instances.
	  return swigCPtr.Handle.ToInt64() == ((IPanoramaStateListenerProxy)obj).swigCPtr.Handle.ToInt64();
    }
    return false;
  }

  public override int GetHashCode() {
    // Truncates the pointer to 32 bits; equal wrappers share a pointer, so they also share a hash.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public IPanoramaStateListenerProxy() : this(NativeMethods.new_IPanoramaStateListenerProxy(), true) {
    // A native creation error is thrown here, before any director setup, so nothing is registered
    // or connected.
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    SwigDirectorMethod_IPanoramaStateListenerProxy_0();
  }

  /// <summary>
  /// Calls the native implementation; subclasses override it to receive the callbacks routed
  /// through D_onPanoramaStateChange.
  /// </summary>
  public virtual void onPanoramaStateChange(PanoramaStateUpdateEventProxy panoramaStateUpdate) {
    NativeMethods.IPanoramaStateListenerProxy_onPanoramaStateChange(swigCPtr, PanoramaStateUpdateEventProxy.getCPtr(panoramaStateUpdate));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  private void SwigDirectorMethod_IPanoramaStateListenerProxy_0() {
    swigDelegateGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Only registered when a matching onPanoramaStateChange is found. Without an entry, the
    // callback finds nothing and the event is skipped.
    if (CSharp_has_method("onPanoramaStateChange", methodTypeList_0)) {
      lock(swigObjectInstanceMap) {
        // Dictionary.Add throws if the same native pointer is already registered.
        swigObjectInstanceMap.Add(swigCPtr.Handle, swigDelegateGCHandle);
      }
    }
    // The delegate is connected for every instance, whether or not it was registered.
    NativeMethods.IPanoramaStateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void RemoveInstanceFromMap() {
    lock(swigObjectInstanceMap) {
      swigObjectInstanceMap.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Example: for a plain IPanoramaStateListenerProxy the only match is declared by this class,
  /// IsSubclassOf is false, and the result is false. For a subclass that overrides the method,
  /// GetMethods on the runtime type returns the override, whose declaring type is the subclass, so
  /// the result is true.
  /// </summary>
  private bool CSharp_has_method(string methodName, System.Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;
    System.Reflection.MethodInfo[] methods = GetType().GetMethods(System.Reflection.BindingFlags.Public |
              System.Reflection.BindingFlags.NonPublic |
              System.Reflection.BindingFlags.Instance);
    /* Determine which method, if any, was declared in the ics API. */
    for (int i=0; i<methods.Length; i++) {
      if (methods[i].Name == methodName) {
        System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
        // The parameter count is checked first, then each type in order; the first method whose
        // types match exactly wins.
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool found = true;
          for (int j=0; j<parameters.Length; ++j) {
            if (parameters[j].ParameterType != methodTypes[j]) {
              found = false;
              break;
            }
          }
          if (found) {
            methodInfo = methods[i];
            break;
          }
        }
      }
    }

    /* Check if the shared instance has the method. */
    return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IPanoramaStateListenerProxy));
  }

  /// <summary>
  /// Receives the native listener pointer used as the map key and the native pointer of the update
  /// event.
  /// </summary>
  public delegate void StateChangeCallback(IntPtr intPtr, IntPtr panoramaStateUpdate);

  private static void D_onPanoramaStateChange(IntPtr intPtr, IntPtr panoramaStateUpdate) {
    GCHandle swigDelegateGCHandle;
    lock(swigObjectInstanceMap) {
      // Only the lookup runs under the map lock; the listener is called after it is released.
      if (!swigObjectInstanceMap.TryGetValue(intPtr, out swigDelegateGCHandle)) return;
    }
    // Target is null once the weakly held wrapper has been collected, and the event is then
    // dropped.
    IPanoramaStateListenerProxy listener = (IPanoramaStateListenerProxy)swigDelegateGCHandle.Target;
    if (listener != null) {
      // The event is wrapped without taking ownership of the native object.
      listener.onPanoramaStateChange(new PanoramaStateUpdateEventProxy(panoramaStateUpdate, false));
    }
  }

  static IPanoramaStateListenerProxy() {
    // Built once per type, before any instance can connect it.
    swigDelegate0 = new StateChangeCallback(D_onPanoramaStateChange);
  }

}

}
