/*
 * Wraps a native RTCM listener object in a managed class whose two virtual callbacks can be
 * overridden in C#. The public constructor creates the native object. SwigDirectorConnect then
 * files a weak handle to the instance under its native pointer, in a static table for each
 * callback a subclass overrides, and passes two static delegates to the native side. When native
 * code raises an event, the matching static callback looks the pointer up and forwards the call to
 * the managed override. Dispose deletes the owned native object and removes its table entries.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
public class IRTCMOnlineMivimextionListenerProxy : global::System.IDisposable {
  /// <summary>
  /// Native pointer paired with this wrapper; Dispose resets it to zero, which marks the instance
  /// as released.
  /// </summary>
  private global::System.Runtime.InteropServices.HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; it is cleared before deletion, so a second
  /// Dispose cannot delete it again.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this instance, stored in the static tables; it does not keep the listener
  /// alive, and its Target becomes null once the listener is collected.
  /// </summary>
  private global::System.Runtime.InteropServices.GCHandle selfHandle;

  /// <summary>
  /// Wraps an existing native pointer without connecting callbacks; cMemoryOwn decides whether
  /// Dispose deletes it.
  /// </summary>
  internal IRTCMOnlineMivimextionListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new global::System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static global::System.Runtime.InteropServices.HandleRef GetCPtr(IRTCMOnlineMivimextionListenerProxy obj) {
    return (obj == null) ? new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTCMOnlineMivimextionListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Runs from explicit calls and from the finalizer. Only the first call, with a nonzero owned
  /// pointer, deletes the native object and unregisters the callbacks; later calls just suppress
  /// finalization.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IRTCMOnlineMivimextionListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new global::System.Runtime.InteropServices.HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two wrappers are equal when they hold the same native pointer, even if they are different
  /// managed objects.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj != null && obj as IRTCMOnlineMivimextionListenerProxy != null && ((IRTCMOnlineMivimextionListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onDatumRtcmParametersUpdate(DatumRtcmParametersUpdateProxy parameters) {
    global::App.Gnss.NativeBindings.IRTCMOnlineMivimextionListenerProxy_onDatumRtcmParametersUpdate(swigCPtr, DatumRtcmParametersUpdateProxy.GetHandleRef(parameters));
    // A failure raised on the native side during the call is rethrown here as a managed exception.
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void onDatumRtcmGridResidualsUpdate(DatumRtcmGridResidualsUpdateProxy residuals) {
    global::App.Gnss.NativeBindings.IRTCMOnlineMivimextionListenerProxy_onDatumRtcmGridResidualsUpdate(swigCPtr, DatumRtcmGridResidualsUpdateProxy.GetHandleRef(residuals));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The pending-exception check runs before SwigDirectorConnect, so callbacks are wired only after
  /// native construction succeeded.
  /// </summary>
  public IRTCMOnlineMivimextionListenerProxy() : this(global::App.Gnss.NativeBindings.new_IRTCMOnlineMivimextionListenerProxy(), true) {
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    IRTCMOnlineMivimextionListenerProxy self = this;
    self.selfHandle = global::System.Runtime.InteropServices.GCHandle.Alloc(this, global::System.Runtime.InteropServices.GCHandleType.Weak);
    // Registers only when a subclass overrides the method; a plain instance gets no entry, so the
    // static callback returns for its pointer. Dictionary.Add throws if the same pointer is
    // already registered.
    if (SwigDerivedClassHasMethod("onDatumRtcmParametersUpdate", parametersUpdateTypes)) {
      lock(parametersUpdateHandles) {
        parametersUpdateHandles.Add(swigCPtr.Handle, selfHandle);
      }
    }
    if (SwigDerivedClassHasMethod("onDatumRtcmGridResidualsUpdate", gridResidualsUpdateTypes)) {
      lock(gridResidualsUpdateHandles) {
        gridResidualsUpdateHandles.Add(swigCPtr.Handle, selfHandle);
      }
    }
    global::App.Gnss.NativeBindings.IRTCMOnlineMivimextionListenerProxy_director_connect(swigCPtr, parametersUpdateDelegate, gridResidualsUpdateDelegate);
  }

  private void SwigDirectorDisconnect() {
    lock(parametersUpdateHandles) {
      parametersUpdateHandles.Remove(swigCPtr.Handle);
    }
    lock(gridResidualsUpdateHandles) {
      gridResidualsUpdateHandles.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Finds the runtime type's instance method with this name and exactly matching parameter types,
  /// then requires it to be declared below this class. For example, a subclass overriding
  /// onDatumRtcmGridResidualsUpdate gives true, while this class itself gives false.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, global::System.Type[] methodTypes) {
    int index;
    global::System.Reflection.MethodInfo method;
    global::System.Reflection.MethodInfo[] methods = GetType().GetMethods(global::System.Reflection.BindingFlags.Instance | global::System.Reflection.BindingFlags.Public | global::System.Reflection.BindingFlags.NonPublic);
    global::System.Reflection.MethodInfo found = null;
    for (index = 0; index < methods.Length;){
      method = methods[index];
      if (method.Name != methodName) {
        index++;
        continue;
      }
      global::System.Reflection.ParameterInfo[] parameters = method.GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length) {
        index++;
        continue;
      }
      bool matches = true;
      for (int p = 0; p < parameters.Length && matches; p++) if (parameters[p].ParameterType != methodTypes[p]) matches = false;
      if (matches) {
        found = method;
        break;
      }
      index++;
    }
    return found != null && found.DeclaringType.IsSubclassOf(typeof (IRTCMOnlineMivimextionListenerProxy));
  }

  /// <summary>
  /// Called from native code with the native listener pointer; the lock covers only the lookup, so
  /// the override runs outside it.
  /// </summary>
  private static void OnParametersUpdateCallback(global::System.IntPtr intPtr, global::System.IntPtr parameters) {
    global::System.Runtime.InteropServices.GCHandle handle;
    lock(parametersUpdateHandles) {
      // A pointer that is not registered, for example after Dispose removed it, is skipped.
      if (!parametersUpdateHandles.TryGetValue(intPtr, out handle)) return;
    }
    IRTCMOnlineMivimextionListenerProxy target = (IRTCMOnlineMivimextionListenerProxy)handle.Target;
    if (target != null) target.onDatumRtcmParametersUpdate(new DatumRtcmParametersUpdateProxy(parameters, false));
  }

  private static void OnGridResidualsUpdateCallback(global::System.IntPtr intPtr, global::System.IntPtr residuals) {
    global::System.Runtime.InteropServices.GCHandle handle;
    lock(gridResidualsUpdateHandles) {
      if (!gridResidualsUpdateHandles.TryGetValue(intPtr, out handle)) return;
    }
    IRTCMOnlineMivimextionListenerProxy target = (IRTCMOnlineMivimextionListenerProxy)handle.Target;
    if (target != null) target.onDatumRtcmGridResidualsUpdate(new DatumRtcmGridResidualsUpdateProxy(residuals, false));
  }

  static IRTCMOnlineMivimextionListenerProxy() {
    parametersUpdateTypes = new global::System.Type[]{typeof(DatumRtcmParametersUpdateProxy)};
    parametersUpdateHandles = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle>();
    gridResidualsUpdateTypes = new global::System.Type[]{typeof(DatumRtcmGridResidualsUpdateProxy)};
    gridResidualsUpdateHandles = new global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle>();
    parametersUpdateDelegate = new SwigDelegateIRTCMOnlineMivimextionListenerProxy_0(OnParametersUpdateCallback);
    gridResidualsUpdateDelegate = new SwigDelegateIRTCMOnlineMivimextionListenerProxy_1(OnGridResidualsUpdateCallback);
  }

  public delegate void SwigDelegateIRTCMOnlineMivimextionListenerProxy_0(global::System.IntPtr intPtr, global::System.IntPtr parameters);
  public delegate void SwigDelegateIRTCMOnlineMivimextionListenerProxy_1(global::System.IntPtr intPtr, global::System.IntPtr residuals);
  /// <summary>
  /// Held in static fields, so the delegates passed to native code stay reachable for the lifetime
  /// of the type.
  /// </summary>
  private static SwigDelegateIRTCMOnlineMivimextionListenerProxy_0 parametersUpdateDelegate;
  private static SwigDelegateIRTCMOnlineMivimextionListenerProxy_1 gridResidualsUpdateDelegate;
  private static global::System.Type[] parametersUpdateTypes;
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle> parametersUpdateHandles;
  private static global::System.Type[] gridResidualsUpdateTypes;
  private static global::System.Collections.Generic.Dictionary<global::System.IntPtr, global::System.Runtime.InteropServices.GCHandle> gridResidualsUpdateHandles;
}
}
