/*
 * Wraps a native position listener object in a managed class and lets managed subclasses receive
 * its position callbacks. The public constructor creates the native object, and ConnectDirector
 * then hands the native side one shared static delegate. If a subclass overrides onPositionUpdate,
 * ConnectDirector also records a weak handle to the instance in a static table keyed by the native
 * address. When native code fires the callback, OnPositionUpdateCallback looks up that address,
 * recovers the managed instance and calls its onPositionUpdate. Dispose deletes the native object
 * only when this wrapper owns it. After each native call, any exception left pending by the native
 * side is rethrown.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using App.Gnss;

public class IPositionListenerProxy : global::System.IDisposable {
  /// <summary>
  /// Native address paired with this wrapper, so the wrapper stays reachable until a native call
  /// that receives it returns; zero after disposal.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Set when this wrapper must delete the native object; it is cleared before deleting, so a
  /// repeated Dispose cannot delete twice.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this instance, so the callback table does not keep the wrapper from being
  /// collected.
  /// </summary>
  private GCHandle directorHandle;

  internal IPositionListenerProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IPositionListenerProxy obj) {
    // A null wrapper maps to a zero handle, so native code receives a null pointer.
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositionListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IPositionListenerProxy(swigCPtr);
          // Removal is keyed by swigCPtr.Handle, so it must run before the handle is reset below.
          RemoveDirectorHandle();
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native address, so two wrappers around the same native object compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj != null && obj is IPositionListenerProxy) ? (((IPositionListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64()) : false;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onPositionUpdate(PositioningObservationUpdateProxy positioningObservationUpdate) {
    NativeBindings.IPositionListenerProxy_onPositionUpdate(swigCPtr, PositioningObservationUpdateProxy.GetCPtr(positioningObservationUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The new native object is owned by this wrapper; if construction leaves a pending exception, it
  /// is thrown before the director is connected.
  /// </summary>
  public IPositionListenerProxy() : this(NativeBindings.new_IPositionListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    ConnectDirector();
  }

  public delegate void PositionUpdateDelegate(global::System.IntPtr intPtr, global::System.IntPtr positioningObservationUpdate);

  /// <summary>
  /// Held in a static field so the delegate stays alive while native code keeps a function pointer
  /// to it.
  /// </summary>
  private static PositionUpdateDelegate positionUpdateDelegate = new PositionUpdateDelegate(OnPositionUpdateCallback);
  private static global::System.Type[] positionUpdateTypes = new global::System.Type[] { typeof(PositioningObservationUpdateProxy) };
  // maps handles to GCHandle for director callbacks
  private static Dictionary<global::System.IntPtr, GCHandle> directorHandles = new Dictionary<global::System.IntPtr, GCHandle>();

  private void ConnectDirector() {
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    directorHandle = gch;
    // Only instances whose class overrides onPositionUpdate are registered; callbacks for other
    // addresses are skipped. A duplicate address makes Add throw.
    if (IsMethodOverridden("onPositionUpdate", positionUpdateTypes))
    lock (directorHandles) {
      directorHandles.Add(swigCPtr.Handle, directorHandle);
    }
    NativeBindings.IPositionListenerProxy_director_connect(swigCPtr, positionUpdateDelegate);
  }

  private void RemoveDirectorHandle() {
    lock (directorHandles) {
      directorHandles.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Scans the runtime type's public and nonpublic instance methods for the first one with this
  /// name and exactly these parameter types. A subclass override returns true, since its
  /// DeclaringType is the subclass; on the base class itself, IsSubclassOf returns false for its
  /// own type.
  /// </summary>
  private bool IsMethodOverridden(string methodName, Type[] methodTypes) {
    int methodIndex = 0;
    System.Reflection.MethodInfo methodInfo;
    System.Reflection.MethodInfo methodBase = null;
    System.Reflection.MethodInfo[] methodInfos = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public);
    while (methodIndex < methodInfos.Length) {
      if (methodInfos[methodIndex].Name == methodName) {
        methodInfo = methodInfos[methodIndex];
        System.Reflection.ParameterInfo[] parameterInfos = methodInfo.GetParameters();
        if (parameterInfos != null && parameterInfos.Length == methodTypes.Length) {
          bool paramsMatch = true;
          for (int paramIndex = 0; paramIndex < parameterInfos.Length; paramIndex++) {
            if (parameterInfos[paramIndex].ParameterType != methodTypes[paramIndex]) {
              paramsMatch = false;
              break;
            }
          }
          if (paramsMatch) {
            methodBase = methodInfo;
            break;
          }
        }
      }
      methodIndex++;
    }
    return (methodBase != null && methodBase.DeclaringType.IsSubclassOf(typeof(IPositionListenerProxy)));
  }

  private static void OnPositionUpdateCallback(global::System.IntPtr intPtr, global::System.IntPtr positioningObservationUpdate) {
    GCHandle gch;
    lock (directorHandles) {
      // An address that was never registered or has already been removed is skipped.
      if (!directorHandles.TryGetValue(intPtr, out gch)) return;
    }
    IPositionListenerProxy target = (IPositionListenerProxy)gch.Target;
    if (target != null) {
      // The update is wrapped without ownership, so disposing that wrapper leaves the native
      // update object alone.
      target.onPositionUpdate(new PositioningObservationUpdateProxy(positioningObservationUpdate, false));
    }
  }

}

}
