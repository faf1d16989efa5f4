/*
 * Lets a managed subclass receive target-changed callbacks from native code. The public
 * constructor creates an owned native listener, then takes a weak GCHandle to itself and adds it
 * to a static table keyed by native pointer, but only when a subclass overrides targetChanged. It
 * then connects the static delegate to the native object. Native code calls
 * SwigDirectorTargetChanged with its own pointer, which is looked up in the table to reach the
 * managed instance and run its override. Dispose deletes an owned native object and removes the
 * table entry.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;
using TotalStationCalibration;

public class ITargetChangedListenerProxy : IDisposable {
  /// <summary>
  /// Native code calls back with the listener's native pointer, then the event's native pointer.
  /// </summary>
  public delegate void SwigDelegateITargetChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the table entry does not keep the listener alive; a collected target makes the
  /// callback do nothing.
  /// </summary>
  private GCHandle swigGCHandle;

  internal ITargetChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ITargetChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITargetChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITargetChangedListenerProxy(swigCPtr);
          // Runs before the handle is zeroed below, so the entry is removed under the same key it
          // was added with.
          UnRegisterTargetChangedListenerProxy();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ITargetChangedListenerProxy) {
        equal = (((ITargetChangedListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void targetChanged(TargetChangedEventProxy arg0) {
    NativeBindings.CSharp_ITargetChangedListenerProxy_targetChanged(swigCPtr, TargetChangedEventProxy.GetHandle(arg0));
		if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The pending-exception check comes first, so a failed native construction throws before
  /// anything is registered or connected.
  /// </summary>
  public ITargetChangedListenerProxy() : this(NativeBindings.CSharp_new_ITargetChangedListenerProxy(), true) {
		if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    RegisterTargetChangedListenerProxy();
  }

  private void RegisterTargetChangedListenerProxy() {
    swigGCHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // A plain ITargetChangedListenerProxy is never added, so callbacks for it find no entry and
    // return.
    if(IsMethodOverridden("targetChanged", targetChangedEventProxyTypes)) {
      lock(swigHandles) {
        swigHandles.Add(swigCPtr.Handle, swigGCHandle);
      }        
    }    
    NativeBindings.CSharp_ITargetChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void UnRegisterTargetChangedListenerProxy() {
    lock(swigHandles) {
      swigHandles.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Static, so the delegate whose function pointer native code holds stays reachable and is not
  /// collected.
  /// </summary>
  private static SwigDelegateITargetChangedListenerProxy_0 swigDelegate0 = new SwigDelegateITargetChangedListenerProxy_0(SwigDirectorTargetChanged);
  private static Type[] targetChangedEventProxyTypes = new Type[] { typeof(TargetChangedEventProxy) };
  private static Dictionary<IntPtr, GCHandle> swigHandles = new Dictionary<IntPtr, GCHandle>();

  /// <summary>
  /// Looks on the runtime type for an instance method with this name and exactly these parameter
  /// types; it counts as overridden only if declared in a subclass, so the base class itself yields
  /// false.
  /// </summary>
  private bool IsMethodOverridden(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    MethodInfo[] methodsInfo = this.GetType().GetMethods(
    BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
    for (int i = 0; i < methodsInfo.Length; i++) {
      if ((methodsInfo[i].Name == methodName)) {
        ParameterInfo[] parametersInfo = methodsInfo[i].GetParameters();
        if ((parametersInfo != null) && (parametersInfo.Length == methodTypes.Length)) {
          bool parametersMatch = true;
          for (int j = 0; j < parametersInfo.Length; j++) {
            if (parametersInfo[j].ParameterType != methodTypes[j]) {
              parametersMatch = false;
            }
            if (parametersMatch == false) {
              break;
            }
          }
          if (parametersMatch == true) {
            methodInfo = methodsInfo[i];
            break;
          }
        }
      }
    }
    if ((methodInfo != null) && (methodInfo.DeclaringType.IsSubclassOf(typeof(ITargetChangedListenerProxy))))
      return true;
    else
      return false;
  }

  // This method will be called from native code, hence it has to be static.
  private static void SwigDirectorTargetChanged(IntPtr intPtr, IntPtr arg0) {
    // A missing pointer does nothing. The handler runs after the table lock is released.
    GCHandle gch;
    lock(swigHandles) {
      if (!swigHandles.TryGetValue(intPtr, out gch)) return;
    }
    ITargetChangedListenerProxy target = (ITargetChangedListenerProxy)gch.Target;
    // The event wrapper does not own its pointer, so collecting it leaves the native event intact.
    if (target != null) target.targetChanged(new TargetChangedEventProxy(arg0, false));
  }
}

}
