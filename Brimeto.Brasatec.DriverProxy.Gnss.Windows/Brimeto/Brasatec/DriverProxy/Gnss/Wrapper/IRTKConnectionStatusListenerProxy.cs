/*
 * Wraps a native RTK connection status listener so that a C# subclass can receive connection state
 * changes by overriding onConnectionStateChanged. Construction creates and owns the native object.
 * If the method is overridden, it registers a weak handle to the instance under its native
 * pointer, and it passes one static delegate to native code. The delegate's callback resolves the
 * pointer back to the instance and calls the override, and Dispose deletes the native object and
 * drops the registration.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public partial class IRTKConnectionStatusListenerProxy : global::System.IDisposable {
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; it is set false first, so deletion happens at
  /// most once.
  /// </summary>
  protected bool swigCMemOwn;
  private global::System.Runtime.InteropServices.GCHandle selfHandle;

  internal IRTKConnectionStatusListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(IRTKConnectionStatusListenerProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKConnectionStatusListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Shared by the finalizer and explicit calls; after the first run swigCPtr is zero, so later
  /// calls only suppress finalization.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IRTKConnectionStatusListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality and the hash both use the native pointer value, so two wrappers around one native
  /// object compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj != null && obj as IRTKConnectionStatusListenerProxy != null && ((IRTKConnectionStatusListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onConnectionStateChanged(RTKConnectionStatusUpdateProxy ntripConnectionStatusUpdate) {
    global::App.Gnss.NativeBindings.IRTKConnectionStatusListenerProxy_onConnectionStateChanged(swigCPtr, RTKConnectionStatusUpdateProxy.GetCPtr(ntripConnectionStatusUpdate));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The pending-exception check runs before SwigDirectorConnect, so a failed native construction
  /// never registers the instance.
  /// </summary>
  public IRTKConnectionStatusListenerProxy() : this(global::App.Gnss.NativeBindings.new_IRTKConnectionStatusListenerProxy(), true) {
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    IRTKConnectionStatusListenerProxy self = this;
    self.selfHandle = global::System.Runtime.InteropServices.GCHandle.Alloc(this, global::System.Runtime.InteropServices.GCHandleType.Weak);
    // Without an override, the instance stays out of the table and the callback returns without
    // forwarding for its pointer. A second registration under the same pointer makes
    // Dictionary.Add throw.
    if (SwigDerivedClassHasMethod("onConnectionStateChanged", connectionStateChangedTypes)) {
      lock(connectionStateChangedHandles) {
        connectionStateChangedHandles.Add(swigCPtr.Handle, selfHandle);
      }
    }
    global::App.Gnss.NativeBindings.IRTKConnectionStatusListenerProxy_director_connect(swigCPtr, connectionStateChangedDelegate);
  }

  private void SwigDirectorDisconnect() {
    lock(connectionStateChangedHandles) {
      connectionStateChangedHandles.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Called by native code with the listener pointer; the table is locked only during the lookup,
  /// so the override runs outside the lock.
  /// </summary>
  private static void OnConnectionStateChangedCallback(global::System.IntPtr intPtr, global::System.IntPtr ntripConnectionStatusUpdate) {
    global::System.Runtime.InteropServices.GCHandle handle;
    lock(connectionStateChangedHandles) {
      // An unregistered pointer or an already collected listener is skipped; the update wrapper
      // does not own the native status object.
      if (!connectionStateChangedHandles.TryGetValue(intPtr, out handle)) return;
    }
    IRTKConnectionStatusListenerProxy target = handle.Target as IRTKConnectionStatusListenerProxy;
    if (target == null) return;
    target.onConnectionStateChanged(new RTKConnectionStatusUpdateProxy(ntripConnectionStatusUpdate, false));
  }

  public delegate void SwigDelegateIRTKConnectionStatusListenerProxy_0(global::System.IntPtr intPtr, global::System.IntPtr ntripConnectionStatusUpdate);
  /// <summary>
  /// Static fields keep the delegate, the parameter types used by the reflection check, and the
  /// pointer table alive for the lifetime of the type.
  /// </summary>
  private static SwigDelegateIRTKConnectionStatusListenerProxy_0 connectionStateChangedDelegate = new SwigDelegateIRTKConnectionStatusListenerProxy_0(OnConnectionStateChangedCallback);
  private static global::System.Type[] connectionStateChangedTypes = new global::System.Type[]{typeof(RTKConnectionStatusUpdateProxy)};
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle> connectionStateChangedHandles = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle>();
}
}
