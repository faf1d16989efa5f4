/*
 * Lets .NET code receive panorama updates from native code. The parameterless constructor creates
 * a native listener and, if a subclass overrides onPanoramaUpdate, registers the managed object
 * under its native pointer in the static instances dictionary. It then hands the native side one
 * shared callback delegate. When native code fires an update, SwigDirectoronPanoramaUpdate looks
 * up the pointer, resolves the weak handle and calls the managed override. Dispose undoes the
 * registration only when the wrapper owns the native object.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;

public partial class IPanoramaImageListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IPanoramaImageListenerProxy(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPanoramaImageListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramaImageListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Only an owning wrapper disposes the native director and unregisters itself; a
          // non-owning one just drops its pointer.
          global::CameraFeatures.NativeMethods.DIRECTOR_DISPOSE_IPanoramaImageListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) { 
    return ((obj as IPanoramaImageListenerProxy) != null) && (swigCPtr.Handle == ((IPanoramaImageListenerProxy) obj).swigCPtr.Handle); 
  } 

  public override int GetHashCode() { 
    return unchecked((int)(long)swigCPtr.Handle); 
  }

  public IPanoramaImageListenerProxy() : this(global::CameraFeatures.NativeMethods.new_IPanoramaImageListenerProxy(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    // Connecting after the error check means a failed native construction throws before anything
    // enters the dictionary.
    SwigDirectorConnect();
  }

  public virtual void onPanoramaUpdate(PanoramaUpdateEventProxy panoramaUpdate) {
    global::CameraFeatures.NativeMethods.IPanoramaImageListenerProxy_onPanoramaUpdate(swigCPtr, PanoramaUpdateEventProxy.getCPtr(panoramaUpdate));
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  private void SwigDirectorConnect() {
    // A weak handle lets the dictionary find the listener without keeping it alive; once the
    // listener is collected, Target is null and the dispatcher's ?. skips the call.
    swigGCHandle = System.Runtime.InteropServices.GCHandle.Alloc(this, GCHandleType.Weak);
    // Only subclasses that override onPanoramaUpdate are entered in the dictionary. For others the
    // dispatcher's lookup finds nothing and the update is skipped.
    if (SwigDerivedClassHasMethod("onPanoramaUpdate", swigMethodTypes0)) {
      lock (instances) {instances.Add(swigCPtr.Handle, swigGCHandle);}
    }
    // Every instance passes the same static delegate, and the static field keeps that delegate
    // reachable for as long as native code may call it.
    global::CameraFeatures.NativeMethods.IPanoramaImageListenerProxy_director_connect(swigCPtr, SwigDelegateIPanoramaImageListenerProxy_0Instance);
  }

  private void SwigDirectorDisconnect() {
    // Removing a pointer that was never added, such as one for a listener without an override,
    // does nothing.
    lock (instances) {instances.Remove(swigCPtr.Handle);}
  }

  private
  static void SwigDirectoronPanoramaUpdate(System.IntPtr intPtr, System.IntPtr panoramaUpdate) {
    System.Runtime.InteropServices.GCHandle target = new System.Runtime.InteropServices.GCHandle();
    lock (instances) {
      // Only the lookup runs inside the lock; listener code runs after the dictionary is unlocked.
      if (!instances.TryGetValue(intPtr, out target)) return;
    }
    ((IPanoramaImageListenerProxy)target.Target)?.onPanoramaUpdate(new PanoramaUpdateEventProxy(panoramaUpdate, false));
  }

  public delegate void SwigDelegateIPanoramaImageListenerProxy_0(System.IntPtr intPtr, System.IntPtr panoramaUpdate);

  private static SwigDelegateIPanoramaImageListenerProxy_0 SwigDelegateIPanoramaImageListenerProxy_0Instance = new SwigDelegateIPanoramaImageListenerProxy_0(SwigDirectoronPanoramaUpdate);
  /// <summary>
  /// Parameter list passed to SwigDerivedClassHasMethod when checking for an onPanoramaUpdate
  /// override that takes one PanoramaUpdateEventProxy.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] { typeof(PanoramaUpdateEventProxy) };
  private System.Runtime.InteropServices.GCHandle swigGCHandle;
  /// <summary>
  /// Shared by all listeners and keyed by native pointer; every read and write in this class takes
  /// lock(instances).
  /// </summary>
  static Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle> instances = new Dictionary<IntPtr, System.Runtime.InteropServices.GCHandle>();
}

}
