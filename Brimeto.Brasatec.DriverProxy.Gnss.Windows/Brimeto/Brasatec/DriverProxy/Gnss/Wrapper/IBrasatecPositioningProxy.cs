/*
 * Wraps a native positioning interface. Callers register position and streaming-state listeners,
 * ask which positioning parameter types are supported, create parameter objects, and start or stop
 * positioning with a settings object. Each method passes the stored native handle and the
 * unwrapped arguments to the native binding, then checks PendingException, so a native failure
 * surfaces as a managed exception once the call returns. Instances obtained from
 * getBrasatecPositioning do not own their native object. The base class holds an upcast pointer to
 * that same object and does its own cleanup in base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecPositioningProxy : DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base constructor runs first with the upcast pointer. This class then stores the original
  /// pointer, which all of its own native calls use.
  /// </summary>
  internal IBrasatecPositioningProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, so it can be handed to native calls as a null pointer.
  /// </summary>
  internal static global::System.Runtime.InteropServices.HandleRef toHandleRef(IBrasatecPositioningProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecPositioningProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Ownership is cleared before deletion, and the handle is zeroed even for non-owning
      // instances, so any later Dispose leaves the native side alone. Afterwards Equals treats two
      // disposed instances as equal, because both hold zero.
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecPositioningProxy(swigCPtr);
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool равно = false;
    if (object.ReferenceEquals(this, obj)) {
      равно = true;
    } else if (obj as IBrasatecPositioningProxy == null) {
      равно = false;
    } else {
      global::System.IntPtr cPtr = (obj as IBrasatecPositioningProxy).swigCPtr.Handle;
      равно = (swigCPtr.Handle.ToInt64() == cPtr.ToInt64());
    }
    return равно;
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to 32 bits in the default unchecked context; for example,
    // address 0x100000010 gives 16. Equal addresses still give equal hashes, which keeps this
    // consistent with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addPositionListener(IPositionListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_addPositionListener(swigCPtr, IPositionListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removePositionListener(IPositionListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_removePositionListener(swigCPtr, IPositionListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addStreamingStateChangedListener(DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_addStreamingStateChangedListener(swigCPtr, DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeStreamingStateChangedListener(DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_removeStreamingStateChangedListener(swigCPtr, DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual DriverProxy.Common.Wrapper.StreamingStateProxy getStreamingState() {
    // The native call returns an integer that is cast straight to StreamingStateProxy. A code with
    // no matching member still comes through as that numeric value.
    DriverProxy.Common.Wrapper.StreamingStateProxy ret = (DriverProxy.Common.Wrapper.StreamingStateProxy)global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_getStreamingState(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual PositioningParameterTypeVector listSupportedPositioningParameterTypes() {
    // The vector is created as owning its native list, unlike the non-owning views this class
    // hands out.
    PositioningParameterTypeVector ret = new PositioningParameterTypeVector(global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_listSupportedPositioningParameterTypes(swigCPtr), true);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(PositioningParameterTypeProxy type) {
    // The enum is passed as its underlying int, so the native side receives the member's numeric
    // value.
    bool ret = global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_isSupported(swigCPtr, (int)type);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IPositioningParameterProxy createPositioningParameter(PositioningParameterTypeProxy positioningParameterType) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_createPositioningParameter(swigCPtr, (int)positioningParameterType);
    // The created parameter is wrapped as owning, so the caller's Dispose or the finalizer deletes
    // it. A zero pointer from native code gives null.
    IPositioningParameterProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IPositioningParameterProxy(cPtr, true);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startPositioning(PositioningSettingsProxy settings) {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_startPositioning(swigCPtr, PositioningSettingsProxy.GetCPtr(settings));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopPositioning() {
    global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_stopPositioning(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecPositioningProxy getBrasatecPositioning(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    global::System.IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecPositioningProxy_getBrasatecPositioning(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer gives null rather than a wrapper. A non-null result does not own the native
    // object, so disposing it leaves that object alive.
    IBrasatecPositioningProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IBrasatecPositioningProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
