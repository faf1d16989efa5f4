/*
 * Wraps a native IMU state listener object and lets a C# subclass receive its callbacks. The
 * public constructor creates the native object, takes ownership of it and hands native code one
 * shared static delegate. If a subclass overrides onImuStateUpdate, the native pointer is also
 * mapped to a weak GCHandle in a static table shared by all instances. When native code calls
 * back, the static handler looks up the pointer, resolves the handle and calls the override with a
 * non-owning wrapper of the update. Dispose deletes the owned native object and removes its table
 * entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IInertialNavigationImuStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Weak handle to this instance, put into Instances so the callback can find the object without
  /// keeping it alive.
  /// </summary>
  private GCHandle gch;
  /// <summary>
  /// Exact parameter list that SwigDerivedClassHasMethod matches when looking for an
  /// onImuStateUpdate override.
  /// </summary>
  private static Type[] MethodFilter1 = {typeof(InertialNavigationImuStateUpdateProxy)};
  public delegate void ImuStateUpdateDelegate(IntPtr intPtr, IntPtr imuStateUpdate);
  /// <summary>
  /// Kept in a static field so the delegate given to native code stays reachable as long as the
  /// type is loaded.
  /// </summary>
  private static ImuStateUpdateDelegate SwigDirectorDelegate1 = new ImuStateUpdateDelegate(SwigDirectorOnImuStateUpdate);
  /// <summary>
  /// Maps native listener pointers to weak handles of their wrappers; every access locks the
  /// dictionary itself.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> Instances = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();

  internal IInertialNavigationImuStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToHandleRef(IInertialNavigationImuStateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IInertialNavigationImuStateListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Only an owning wrapper deletes the native object and unregisters. Clearing swigCMemOwn and
  /// zeroing the handle make a second call, such as from the finalizer, skip that work.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IInertialNavigationImuStateListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (obj == null)
      return false;
    IInertialNavigationImuStateListenerProxy other = obj as IInertialNavigationImuStateListenerProxy;
    // Two wrappers are equal when they hold the same native address, even if they are different C#
    // objects.
    return other != null && (long)(((IInertialNavigationImuStateListenerProxy)obj).swigCPtr.Handle.ToInt64() - swigCPtr.Handle.ToInt64()) == 0;
  }

  public override int GetHashCode() {
    // On a 64-bit process the address is truncated to 32 bits, but equal wrappers still get equal
    // hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The base version forwards to native code; a native error is stored as pending and rethrown
  /// here.
  /// </summary>
  public virtual void onImuStateUpdate(InertialNavigationImuStateUpdateProxy imuStateUpdate) {
    NativeBindings.IInertialNavigationImuStateListenerProxy_onImuStateUpdate(swigCPtr, InertialNavigationImuStateUpdateProxy.GetCPtr(imuStateUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IInertialNavigationImuStateListenerProxy() : this(NativeBindings.new_IInertialNavigationImuStateListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Runs after the pending-exception check, so a failed native construction throws before
    // anything is registered.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    gch = GCHandle.Alloc(this, GCHandleType.Weak);
    // Only an overriding subclass is added to Instances; for any other instance the callback
    // handler finds no entry and does nothing.
    if (SwigDerivedClassHasMethod("onImuStateUpdate", MethodFilter1)) {
      lock (Instances) {
        Instances.Add(swigCPtr.Handle, gch);
      }
    }
    NativeBindings.IInertialNavigationImuStateListenerProxy_director_connect_SWIG_0(swigCPtr, SwigDirectorDelegate1);
  }

  private void SwigDirectorDisconnect() {
    lock (Instances) {
      Instances.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    // Inherited methods are included, so the base method is found too; the declaring-type check
    // below tells an override apart from it.
    System.Reflection.MethodInfo[] methods = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
    System.Reflection.MethodInfo methodInfoTemp = null;
    for (int i = 0; i < methods.Length; i++) {
      if (methods[i].Name != methodName) continue;
      System.Reflection.ParameterInfo[] methodInfoParameters = methods[i].GetParameters();
      if (methodInfoParameters == null) continue;
      if (methodInfoParameters.Length != methodTypes.Length) continue;
      bool found = true;
      for (int j = 0; j < methodInfoParameters.Length; j++) {
        // The types must match exactly, so an overload with a different parameter type is not
        // taken as an override.
        if (methodInfoParameters[j].ParameterType != methodTypes[j]) {
          found = false;
          break;
        }
      }
      if (found) {
        methodInfoTemp = methods[i];
        break;
      }
    }

    if (methodInfoTemp == null)
      return false;
    // The found method must be declared on a subclass of this class.
    return methodInfoTemp.DeclaringType.IsSubclassOf(typeof(IInertialNavigationImuStateListenerProxy));
  }

  private static void SwigDirectorOnImuStateUpdate(IntPtr intPtr, IntPtr imuStateUpdate) {
    var target = default(GCHandle);
    lock (Instances) {
      // A pointer that was never registered or has already been removed is skipped, as is a
      // listener that has already been collected.
      if (!Instances.TryGetValue(intPtr, out target)) return;
    }
    // Target is null once the weakly held listener has been collected.
    IInertialNavigationImuStateListenerProxy listener = (IInertialNavigationImuStateListenerProxy)target.Target;
    // The update wrapper is built with cMemoryOwn false, so disposing it does not delete the
    // native update object.
    if (listener != null) listener.onImuStateUpdate(new InertialNavigationImuStateUpdateProxy(imuStateUpdate, false));
  }

}

}
