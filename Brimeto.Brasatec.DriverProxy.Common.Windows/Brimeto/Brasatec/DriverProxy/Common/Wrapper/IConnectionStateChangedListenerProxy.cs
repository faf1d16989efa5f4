/*
 * Wraps a native connection-state listener so that a managed subclass can receive state-change
 * callbacks from native code. The parameterless constructor creates a native object that the
 * wrapper owns, then connects it: the static delegate is passed to native code, and if the runtime
 * type overrides onConnectionStateChanged, a weak handle to the wrapper is stored in a static map
 * keyed by the native pointer. When native code calls back, the static dispatcher looks up that
 * pointer, resolves the weak handle and calls the virtual method. Dispose deletes an owned native
 * object and removes its map entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;

public class IConnectionStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;
  /// <summary>
  /// The delegate is held in a static field so it stays reachable while native code may still call
  /// through it.
  /// </summary>
  private static SwigDelegateIConnectionStateChangedListenerProxy_0 swigDelegate0 = new SwigDelegateIConnectionStateChangedListenerProxy_0(IConnectionStateChangedListenerProxy.SwigDirectorOnConnectionStateChanged);
  /// <summary>
  /// This is the exact parameter list that an override must have to be detected by
  /// SwigDerivedClassHasMethod.
  /// </summary>
  private static Type[] swigMethodTypes0 = {
    typeof(ConnectionStateProxy)
  };
  /// <summary>
  /// The map is shared by all instances and is guarded by locking on the map itself.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigTargets = new Dictionary<IntPtr, GCHandle>();

  public IConnectionStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionStateChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionStateChangedListenerProxy(swigCPtr);
          // The entry is removed only on the owned path, which is the path the parameterless
          // constructor uses when it registers; removing a key that is absent has no effect.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool returnValue = false;
    if (!((obj as IConnectionStateChangedListenerProxy) == null))
      returnValue = (((IConnectionStateChangedListenerProxy)obj).swigCPtr.Handle.ToInt64()).Equals(swigCPtr.Handle.ToInt64());
    return returnValue;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onConnectionStateChanged(ConnectionStateProxy state) {
    // The base version forwards to native code; the dispatcher reaches a subclass override through
    // virtual dispatch.
    BrimetoBrasatecCommonPINVOKE.IConnectionStateChangedListenerProxy_onConnectionStateChanged(swigCPtr, (int)state);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public IConnectionStateChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_IConnectionStateChangedListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect(){
    // The handle is weak, so the map does not keep the wrapper alive and the finalizer can still
    // run.
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Without an override, no entry is added, and the dispatcher drops callbacks for this pointer.
    if (SwigDerivedClassHasMethod("onConnectionStateChanged", IConnectionStateChangedListenerProxy.swigMethodTypes0)) {
        lock (swigTargets) {
            // Dictionary.Add throws if this native pointer is already registered.
            swigTargets.Add(swigCPtr.Handle, swigGCHandle);
        }
    }
    BrimetoBrasatecCommonPINVOKE.IConnectionStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock (swigTargets) {
        swigTargets.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes){
    // The search covers the public and non-public instance methods of the runtime type, including
    // inherited ones.
    MethodInfo[] methodTypeMethods = GetType().GetMethods(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
    MethodInfo methodTypeMethod = null;
    foreach (MethodInfo method in methodTypeMethods) {
        if (method.Name != methodName) continue;

        ParameterInfo[] methodParameters = method.GetParameters();
        if (methodParameters == null || methodParameters.Length != methodTypes.Length) continue;

        bool isVirtualMethodFound = true;
        for (int i = 0; i < methodParameters.Length; i++) {
            // Parameter types must match exactly; for example, an overload taking int is rejected.
            if (methodParameters[i].ParameterType == methodTypes[i]) continue;
            
            isVirtualMethodFound = false;
            break;
        }

        // For an override, the found method's declaring type is the subclass; when nothing is
        // overridden, it is this class, so the final check fails.
        if (isVirtualMethodFound) {
            methodTypeMethod = method;
            break;
        }
    }
    // The match counts only if it is declared on a subclass.
    return methodTypeMethod != null && methodTypeMethod.DeclaringType.IsSubclassOf(typeof(IConnectionStateChangedListenerProxy));
  }

  /// <summary>
  /// Native code calls back with its own object pointer and the state as an int.
  /// </summary>
  public delegate void SwigDelegateIConnectionStateChangedListenerProxy_0(IntPtr intPtr, int state);

  /// <summary>
  /// Entry point from native code. The pointer selects the wrapper; only the lookup runs under the
  /// map lock, and an unregistered pointer or a collected wrapper is skipped.
  /// </summary>
  private static void SwigDirectorOnConnectionStateChanged(IntPtr intPtr, int state) {
    GCHandle gch;
    lock (swigTargets) {
        if (!swigTargets.TryGetValue(intPtr, out gch)) return;
    }
    IConnectionStateChangedListenerProxy target = (IConnectionStateChangedListenerProxy)gch.Target;
    if (target != null) target.onConnectionStateChanged((ConnectionStateProxy)state);
  }
}
}
