/*
 * Lets managed code receive servo-focus-changed callbacks from native code. The public constructor
 * creates an owned native listener and connects it. One static delegate is handed to native code,
 * and if the runtime type overrides servoFocusChanged, its native pointer is recorded in a static
 * map with a weak handle to this object. A native callback looks up the pointer and calls the
 * override with a non-owning event proxy. Dispose on an owning listener deletes the native object
 * and removes its map entry.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IServoFocusChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigGCHandle;

  internal IServoFocusChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IServoFocusChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
        NativeBindings.CSharp_delete_IServoFocusChangedListenerProxy(swigCPtr);
          swigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IServoFocusChangedListenerProxy)
      equal = (((IServoFocusChangedListenerProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void servoFocusChanged(ServoFocusChangedEventProxy arg0) {
    NativeBindings.CSharp_IServoFocusChangedListenerProxy_servoFocusChanged(swigCPtr, ServoFocusChangedEventProxy.GetHandleRef(arg0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IServoFocusChangedListenerProxy() : this(NativeBindings.CSharp_new_IServoFocusChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Connecting after the pending-exception check means a failed native construction throws
    // before any map entry or delegate is registered.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // A weak handle keeps the map from holding the listener alive, and once the listener is
    // collected, handle.Target is null and its callbacks are skipped.
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("servoFocusChanged", swigMethodTypes0)) {
      lock(swigDirectorEventMethods) {
        swigDirectorEventMethods.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeBindings.CSharp_IServoFocusChangedListenerProxy_director_connect(swigCPtr, servoFocusChanged_SwigDelegateIServoFocusChangedListenerProxy_0);
  }

  private void swigDirectorDisconnect() {
    lock(swigDirectorEventMethods) {
      swigDirectorEventMethods.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    foreach (MethodInfo candidate in this.GetType().GetMethods(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)) {
      if (candidate.Name != methodName)
        continue;
      ParameterInfo[] parameters = candidate.GetParameters();
      if (parameters == null || parameters.Length != methodTypes.Length)
        continue;
      bool matches = true;
      for (int i = 0; i < parameters.Length; i++) {
        if (parameters[i].ParameterType != methodTypes[i]) {
          matches = false;
          break;
        }
      }
      if (matches) {
        methodInfo = candidate;
        break;
      }
    }
    // Only a strict subclass counts, because on a plain instance the matching method is declared
    // by this class itself and nothing is registered. For example, a subclass overriding
    // servoFocusChanged(ServoFocusChangedEventProxy) reports that subclass as DeclaringType, which
    // gives true.
    return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IServoFocusChangedListenerProxy));
  }

  private static void SwigDirectorServoFocusChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle handle;
    lock(swigDirectorEventMethods) {
      // Nothing to call if the pointer has no entry, for example after the listener is
      // disconnected.
      if (!swigDirectorEventMethods.TryGetValue(intPtr, out handle)) return;
    }
    IServoFocusChangedListenerProxy target = (IServoFocusChangedListenerProxy)handle.Target;
    // The event proxy is built with ownership false, so disposing it never deletes the native
    // event.
    if (target != null) target.servoFocusChanged(new ServoFocusChangedEventProxy(arg0, false));
  }

  public delegate void SwigDelegateIServoFocusChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  /// <summary>
  /// The delegate is held in a static field so that, once its function pointer has been given to
  /// native code, it stays reachable and is not collected while native code can still call it.
  /// </summary>
  private static SwigDelegateIServoFocusChangedListenerProxy_0 servoFocusChanged_SwigDelegateIServoFocusChangedListenerProxy_0 = new SwigDelegateIServoFocusChangedListenerProxy_0(SwigDirectorServoFocusChanged);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(ServoFocusChangedEventProxy) };
  /// <summary>
  /// The map is keyed by native pointer and shared by all instances, so each access is made under a
  /// lock on the map.
  /// </summary>
  private static Dictionary<IntPtr,GCHandle> swigDirectorEventMethods = new Dictionary<IntPtr,GCHandle>();
}

}
