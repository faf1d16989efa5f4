/*
 * Wraps a native panorama status listener so managed code can call it and receive its callbacks.
 * Construction creates an owned native listener and connects a single static delegate. Only an
 * instance whose type overrides onPanoramaStatusChange is entered in a static map from native
 * pointer to weak handle. Native calls arrive at the static delegate with that pointer, which
 * resolves the instance and calls its override. Dispose deletes an owned native object and removes
 * the map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class IPanoramaStatusListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the static map does not keep the wrapper alive; after collection Target reads as
  /// null.
  /// </summary>
  private GCHandle swigDelegateGCHandle;
  /// <summary>
  /// Static so the delegate given to native code is not collected while native code can still call
  /// it.
  /// </summary>
  private static StatusChangeCallback swigDelegate0;
  /* Create maps containing information about declared methods in the API and its implementation. */
  private static System.Type[] methodTypeList_0 = {typeof(PanoramaStatusUpdateEventProxy)};
  /// <summary>
  /// Native listener pointer to weak wrapper handle, shared by all instances and locked on every
  /// access.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigObjectInstanceMap =
    new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();

  public IPanoramaStatusListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPanoramaStatusListenerProxy obj) {
    // Gives a zero handle for null, so native code sees a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramaStatusListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // A second call finds a zero handle and skips the delete and the map removal.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Reset first so the native delete happens only once.
          swigCMemOwn = false;
          NativeMethods.delete_IPanoramaStatusListenerProxy(swigCPtr);
          // Runs while swigCPtr still holds the pointer that keys the map entry; after the reset
          // below, the lookup key would be zero.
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
    IPanoramaStatusListenerProxy p = obj as IPanoramaStatusListenerProxy;
    if ((System.Object)p != null) {
	  // Equality is by native address, so separate wrappers around one native object compare
	  // equal.
	  return swigCPtr.Handle.ToInt64() == ((IPanoramaStatusListenerProxy)obj).swigCPtr.Handle.ToInt64();
    }
    return false;
  }

  public override int GetHashCode() {
    // Only the low 32 bits are used, which is enough for equal wrappers to hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public IPanoramaStatusListenerProxy() : this(NativeMethods.new_IPanoramaStatusListenerProxy(), true) {
    // A creation failure throws before the instance is registered or connected.
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    SwigDirectorMethod_IPanoramaStatusListenerProxy_0();
  }

  /// <summary>
  /// Forwards to native code; a subclass override is what D_onPanoramaStatusChange invokes.
  /// </summary>
  public virtual void onPanoramaStatusChange(PanoramaStatusUpdateEventProxy panoramaStatusUpdate) {
    NativeMethods.IPanoramaStatusListenerProxy_onPanoramaStatusChange(swigCPtr, PanoramaStatusUpdateEventProxy.getCPtr(panoramaStatusUpdate));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  private void SwigDirectorMethod_IPanoramaStatusListenerProxy_0() {
    swigDelegateGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Only registered when a matching onPanoramaStatusChange is found. Without an entry, the
    // callback finds nothing and the event is skipped.
    if (CSharp_has_method("onPanoramaStatusChange", methodTypeList_0)) {
      lock(swigObjectInstanceMap) {
        // Add throws if this native pointer already has an entry.
        swigObjectInstanceMap.Add(swigCPtr.Handle, swigDelegateGCHandle);
      }
    }
    // Connection happens whether or not the map entry was added.
    NativeMethods.IPanoramaStatusListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void RemoveInstanceFromMap() {
    lock(swigObjectInstanceMap) {
      swigObjectInstanceMap.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Example: a base-class instance matches only its own declaration, so IsSubclassOf is false and
  /// no entry is added. A subclass that overrides the method returns a match declared by that
  /// subclass, so the result is true.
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
        // The method must have the same number of parameters, each of exactly the listed type; the
        // loop stops at the first such method.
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
    return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IPanoramaStatusListenerProxy));
  }

  /// <summary>
  /// The first pointer is the native listener used to look up the map; the second is the native
  /// status event.
  /// </summary>
  public delegate void StatusChangeCallback(IntPtr intPtr, IntPtr panoramaStatusUpdate);

  private static void D_onPanoramaStatusChange(IntPtr intPtr, IntPtr panoramaStatusUpdate) {
    GCHandle swigDelegateGCHandle;
    lock(swigObjectInstanceMap) {
      // Only the lookup runs under the map lock; the listener is called after it is released.
      if (!swigObjectInstanceMap.TryGetValue(intPtr, out swigDelegateGCHandle)) return;
    }
    // A collected wrapper leaves Target null, and the event is then skipped.
    IPanoramaStatusListenerProxy listener = (IPanoramaStatusListenerProxy)swigDelegateGCHandle.Target;
    if (listener != null) {
      // The native event is wrapped as not owned.
      listener.onPanoramaStatusChange(new PanoramaStatusUpdateEventProxy(panoramaStatusUpdate, false));
    }
  }

  static IPanoramaStatusListenerProxy() {
    // Created once per type, so every instance connects the same delegate.
    swigDelegate0 = new StatusChangeCallback(D_onPanoramaStatusChange);
  }

}

}
