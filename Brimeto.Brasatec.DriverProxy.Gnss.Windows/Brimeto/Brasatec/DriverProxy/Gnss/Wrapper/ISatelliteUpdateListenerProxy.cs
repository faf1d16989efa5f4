/*
 * Lets .NET code receive satellite updates that native code sends. The public constructor creates
 * an owning native object and connects it: a weak handle to the wrapper goes into a static map
 * keyed by native pointer, but only when a derived class overrides onSatelliteUpdate, and one
 * static callback delegate is handed to the native side. When native code calls back,
 * SwigDirectorOnSatelliteUpdate finds the wrapper through the map and calls its override; Dispose
 * removes the entry again.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Reflection;
using App.Gnss;

public class ISatelliteUpdateListenerProxy : IDisposable {
  /// <summary>
  /// Native code passes the native listener pointer, which is used as the map key, and the raw
  /// update pointer.
  /// </summary>
  public delegate void SwigDelegateISatelliteUpdateListenerProxy_0(IntPtr intPtr, IntPtr satelliteUpdate);

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// A weak handle, so a map entry does not keep the listener alive; once the listener is collected
  /// its Target reads null.
  /// </summary>
  private GCHandle swigGCHandle;

  internal ISatelliteUpdateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ISatelliteUpdateListenerProxy obj) {
    HandleRef ret;
    if (obj != null) {
      ret = obj.swigCPtr;
    }
    else {
      ret = new HandleRef(null, IntPtr.Zero);
    }
    return ret;
  }

  ~ISatelliteUpdateListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Map removal happens only on the owning path, which is the path the public constructor takes
  /// and the only one that registers an entry.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ISatelliteUpdateListenerProxy(swigCPtr);
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool ret;
    ISatelliteUpdateListenerProxy v = obj as
    ISatelliteUpdateListenerProxy;
    if (v != null && ((ISatelliteUpdateListenerProxy)obj).swigCPtr.Handle.ToInt64() ==
    swigCPtr.Handle.ToInt64()) {
      ret = true;
    }
    else {
      ret = false;
    }
    return ret;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onSatelliteUpdate(SatelliteUpdateProxy satelliteUpdate) {
    NativeBindings.ISatelliteUpdateListenerProxy_onSatelliteUpdate(swigCPtr, SatelliteUpdateProxy.GetHandleRef(satelliteUpdate));

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native object must exist before connecting, because SwigDirectorConnect keys the map by
  /// swigCPtr.Handle, which the chained constructor sets.
  /// </summary>
  public ISatelliteUpdateListenerProxy() : this(NativeBindings.new_ISatelliteUpdateListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // A plain ISatelliteUpdateListenerProxy is not registered, so callbacks for it find no entry
    // and do nothing. Dictionary.Add throws ArgumentException if the same native pointer is
    // already in the map.
    if (SwigDerivedClassHasMethod("onSatelliteUpdate", swigMethodTypes0)) {
      lock(swigDirectorMap) {
        swigDirectorMap.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    // The delegate lives in a static field so it stays reachable as long as native code may hold
    // the function pointer made from it.
    NativeBindings.ISatelliteUpdateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigDirectorMap) {
      swigDirectorMap.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Takes the first instance method with this name and exactly these parameter types, then reports
  /// whether it is declared in a subclass. For class L : ISatelliteUpdateListenerProxy overriding
  /// onSatelliteUpdate(SatelliteUpdateProxy), the match is declared on L and the result is true;
  /// for the base class itself the match is declared here and IsSubclassOf gives false, since a
  /// type is not its own subclass.
  /// </summary>
  private bool SwigDerivedClassHasMethod(String methodName, Type[] methodTypes) {
    Type type = GetType();

    MethodInfo bestMethodInfo = null;
    MethodInfo[] methodInfos =
    type.GetMethods(BindingFlags.Instance|BindingFlags.Public|BindingFlags.NonPublic);
    for(Int32 idx = 0; idx < methodInfos.Length; ++idx) {
      MethodInfo methodInfo = methodInfos[idx];
      if (methodInfo.Name != methodName) {
        continue;
      }
      ParameterInfo[] parameterInfos = methodInfo.GetParameters();
      if (parameterInfos == null || parameterInfos.Length != methodTypes.Length) {
        continue;
      }
      bool isMatched = true;
      for(Int32 parIdx = 0; parIdx < parameterInfos.Length; ++parIdx) {
        if (parameterInfos[parIdx].ParameterType != methodTypes[parIdx]) {
          isMatched = false;
          break;
        }
      }
      if (isMatched) {
        bestMethodInfo = methodInfo;
        break;
      }
    }
    if (bestMethodInfo != null) {
      return bestMethodInfo.DeclaringType.IsSubclassOf(typeof(ISatelliteUpdateListenerProxy));
    }
    return false;
  }

  /// <summary>
  /// Runs on the native caller's thread; the map lock covers only the lookup, not the listener call.
  /// </summary>
  private static void SwigDirectorOnSatelliteUpdate(IntPtr intPtr, IntPtr satelliteUpdate) {
    GCHandle gch = default(GCHandle);
    lock(swigDirectorMap) {
      // A pointer without a registered entry or a collected listener is skipped.
      if (!swigDirectorMap.TryGetValue(intPtr, out gch)) return;
    }
    ISatelliteUpdateListenerProxy target = (ISatelliteUpdateListenerProxy)gch.Target;
    if (target != null) target.onSatelliteUpdate(new
    SatelliteUpdateProxy(satelliteUpdate, false));
  }

  static private SwigDelegateISatelliteUpdateListenerProxy_0 swigDelegate0 = new
  SwigDelegateISatelliteUpdateListenerProxy_0(SwigDirectorOnSatelliteUpdate);

  /// <summary>
  /// The parameter list a derived onSatelliteUpdate must match exactly for the listener to be
  /// registered.
  /// </summary>
  static private Type[] swigMethodTypes0 = new Type[] {typeof(
  SatelliteUpdateProxy )};
  static Dictionary <IntPtr, GCHandle> swigDirectorMap = new Dictionary<IntPtr,GCHandle>();
}
}
