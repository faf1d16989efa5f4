/*
 * Wraps a native link-error listener so that a managed subclass can receive its connection-lost
 * callback. The public constructor creates the native object, registers a weak handle in a static
 * map keyed by the native pointer, and hands one shared static delegate to the native side. When
 * native code fires the callback, the static trampoline looks up the pointer, resolves the weak
 * handle and calls the virtual onConnectionLost on the managed object. Dispose deletes an owned
 * native object and drops its map entry. After each native call, any exception the native side
 * recorded is rethrown.
 */
using global::System;
using global::System.Runtime.InteropServices;
using global::System.Reflection;
using global::System.Collections.Generic;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Reflection;
using App.Gnss;

public class ILinkErrorListenerProxy : IDisposable {

  /// <summary>
  /// The delegate is static, so a single instance serves every listener and stays reachable while
  /// the type is loaded, even though native code keeps calling it.
  /// </summary>
  private static SwigDelegateILinkErrorListenerProxy_0 onConnectionLostDelegate = new SwigDelegateILinkErrorListenerProxy_0(SwigDirectorOnConnectionLost);
  /// <summary>
  /// An empty parameter list, which HasDelegateMethod uses to match the no-argument
  /// onConnectionLost().
  /// </summary>
  private static Type[] onConnectionLostDelegateTypes = new Type[] {  };
  /// <summary>
  /// Shared by all instances: native pointer to a weak handle on its managed wrapper, guarded by
  /// locking the dictionary itself.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigDerivedObjectMap = new Dictionary<IntPtr, GCHandle>();
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; subclasses read and clear it.
  /// </summary>
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;

  public delegate void SwigDelegateILinkErrorListenerProxy_0(IntPtr intPtr);

  /// <summary>
  /// Only the public constructor registers for callbacks, so a wrapper built here never enters the
  /// callback map.
  /// </summary>
  internal ILinkErrorListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper becomes a zero handle, which lets native calls receive "no listener".
  /// </summary>
  internal static HandleRef GetCPtr(ILinkErrorListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkErrorListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Runs from both Dispose and the finalizer. Zeroing the pointer makes a second call do nothing,
  /// and only an owned object is deleted and unregistered.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILinkErrorListenerProxy(swigCPtr);
          RemoveDelegateMethodsInfo();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    // Equality is by native address, so two wrappers around the same native object compare equal.
    return obj is ILinkErrorListenerProxy && ((ILinkErrorListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // The 64-bit address is cast to int, so distinct addresses can share a hash code.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onConnectionLost() {
    NativeBindings.ILinkErrorListenerProxy_onConnectionLost(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The pending exception is checked before registration, so a failed native construction never
  /// reaches the callback map.
  /// </summary>
  public ILinkErrorListenerProxy() : this(NativeBindings.new_ILinkErrorListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    CreateDelegateMethodsInfo();
  }

  private void CreateDelegateMethodsInfo() {
    // A weak handle, so the map does not keep the listener alive.
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // The listener is only registered when a subclass declares the override. Without it the
    // trampoline returns early, although the director is still connected below.
    if (HasDelegateMethod("onConnectionLost", onConnectionLostDelegateTypes)) {
      lock (swigDerivedObjectMap) {
        swigDerivedObjectMap.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeBindings.ILinkErrorListenerProxy_director_connect(swigCPtr, onConnectionLostDelegate);
  }

  private void RemoveDelegateMethodsInfo() {
    lock (swigDerivedObjectMap) {
      swigDerivedObjectMap.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Scans every instance method of the runtime type and stops at the first one whose name and
  /// parameter types match. For a subclass that overrides onConnectionLost(), that method has no
  /// parameters, which matches the empty type array, and it is declared on the subclass, so the
  /// result is true.
  /// </summary>
  private bool HasDelegateMethod(string methodName, Type[] methodTypes) {
    int i;
    MethodInfo methodInfo;
    MethodInfo[] methods = GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
    MethodInfo methodInfoResult = null;
    for (i = 0; i < methods.Length; i++)
    {
      methodInfo = methods[i];

      if (methodInfo.Name != methodName)
        continue;

      System.Reflection.ParameterInfo[] parameters = methodInfo.GetParameters();
      if (parameters != null && parameters.Length == methodTypes.Length)
      {
        bool mpEqual = true;

        for (int j = 0; j < parameters.Length && mpEqual; j++)
          if (parameters[j].ParameterType != methodTypes[j])
            mpEqual = false;

        if (mpEqual)
        {
          methodInfoResult = methodInfo;
          break;
        }
      }
    }
    // The match must be declared on a subtype, so the base method or a same-named method from elsewhere
    // does not count.
    return methodInfoResult != null && methodInfoResult.DeclaringType.IsSubclassOf(typeof(ILinkErrorListenerProxy));
  }

  /// <summary>
  /// Native code calls this with the native pointer of the listener whose connection was lost.
  /// </summary>
  private static void SwigDirectorOnConnectionLost(IntPtr intPtr) {
    GCHandle gcHandle;
    lock (swigDerivedObjectMap) {
      // A pointer that was never registered or was already removed on disposal is skipped, as is a
      // listener that has already been collected.
      if (!swigDerivedObjectMap.TryGetValue(intPtr, out gcHandle)) return;
    }
    // The target is null once the listener has been collected.
    ILinkErrorListenerProxy target = (ILinkErrorListenerProxy)gcHandle.Target;
    // The call happens outside the lock, so listener code does not run while holding the shared
    // map.
    if (target != null) target.onConnectionLost();
  }

}

}
