/*
 * Wraps a native video-streaming update listener so managed code can both call it and receive its
 * callbacks. The default constructor creates and owns a native listener. SetupCallbacks then
 * records a weak handle to the wrapper in a static table keyed by the native pointer, and gives
 * the native side one static delegate. When the native side fires,
 * SwigDirectorvideoStreamingUpdate looks up the wrapper by that pointer and calls the virtual
 * videoStreamingUpdate, so an override in a derived class receives the event. Dispose deletes the
 * native listener and removes the table entry.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public partial class IVideoStreamingUpdateListenerProxy : IDisposable {
  /// <summary>
  /// Native pointer; the HandleRef keeps this wrapper reachable for the length of each native call
  /// that receives it.
  /// </summary>
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the entry in the shared table does not keep the wrapper alive; once the wrapper is
  /// collected, Target is null.
  /// </summary>
  private GCHandle swigGCHandle;

  /// <summary>
  /// Wraps an existing pointer without calling SetupCallbacks, so no callback is routed to a
  /// wrapper built this way.
  /// </summary>
  public IVideoStreamingUpdateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IVideoStreamingUpdateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IVideoStreamingUpdateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        
        // Ownership is cleared before the delete, so a second Dispose from the finalizer or
        // another caller cannot delete twice. SwigDirectorDisconnect must run before swigCPtr is
        // zeroed, because the native pointer is its table key.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_IVideoStreamingUpdateListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is IVideoStreamingUpdateListenerProxy && ((IVideoStreamingUpdateListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void videoStreamingUpdate(VideoStreamingUpdateEventProxy arg0) {
    global::CameraFeatures.NativeMethods.IVideoStreamingUpdateListenerProxy_videoStreamingUpdate(swigCPtr, VideoStreamingUpdateEventProxy.getCPtr(arg0));
    // The native call records a failure in ErrorState instead of throwing; checking Pending right
    // after it turns that record into a managed exception.
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
  }

  public IVideoStreamingUpdateListenerProxy() : this(global::CameraFeatures.NativeMethods.new_IVideoStreamingUpdateListenerProxy(), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
    SetupCallbacks();
  }
  
  private void SetupCallbacks()
  {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);

    // Registers only when SwigDerivedClassHasMethod returns true for videoStreamingUpdate with the
    // swigMethodTypes0 parameters; Dictionary.Add throws if the same native pointer is already a
    // key.
    if (SwigDerivedClassHasMethod("videoStreamingUpdate", swigMethodTypes0))
    {
      lock (swigMethodCallDelegates)
      {
        swigMethodCallDelegates.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    global::CameraFeatures.NativeMethods.IVideoStreamingUpdateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }
  
  private void SwigDirectorDisconnect()
  {
    lock (swigMethodCallDelegates)
    {
      swigMethodCallDelegates.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Called from native code with the listener pointer; the event wrapper is created non-owning, so
  /// disposing it leaves the native event alone.
  /// </summary>
  private static void SwigDirectorvideoStreamingUpdate(IntPtr intPtr, IntPtr arg0) {
    GCHandle gcHandle;
    lock (swigMethodCallDelegates)
    {
      // Skipped if the object is not registered; once the weak target is
      // collected, gcHandle.Target is null and the update is dropped.
      if (!swigMethodCallDelegates.TryGetValue(intPtr, out gcHandle)) return;
    }
    ((IVideoStreamingUpdateListenerProxy)gcHandle.Target)?.videoStreamingUpdate(new VideoStreamingUpdateEventProxy(arg0, false));
  }

  // Delegate to enable overriding of the videoStreamingUpdate method
  public delegate void SwigDelegateIVideoStreamingUpdateListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  /// <summary>
  /// Kept in a static field so the delegate handed to native code stays reachable for as long as
  /// the class is loaded.
  /// </summary>
  private static SwigDelegateIVideoStreamingUpdateListenerProxy_0 swigDelegate0 = new SwigDelegateIVideoStreamingUpdateListenerProxy_0(SwigDirectorvideoStreamingUpdate);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(VideoStreamingUpdateEventProxy) };
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigMethodCallDelegates = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
}

}
