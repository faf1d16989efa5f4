/*
 * Wraps a native power-source listener so that a C# subclass can receive its callbacks. The
 * parameterless constructor creates and owns the native object, then hands one shared static
 * delegate to native code. When native code fires the event, the static callback looks up this
 * wrapper through a weak handle. That handle sits in a table keyed by the native address, and the
 * callback then calls the virtual onCurrentPowerSourceChanged. Only wrappers whose runtime type
 * overrides that method go into the table, and Dispose removes the entry when it deletes the
 * native object.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class ICurrentPowerSourceChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the table entry does not keep the listener alive; the callback checks for a collected
  /// target.
  /// </summary>
  private GCHandle swigDelegateOwner;

  public delegate void SwigDelegateICurrentPowerSourceChangedListenerProxy_0(IntPtr intPtr, IntPtr powerSourceEvent);

  /// <summary>
  /// Held in a static field so the delegate stays reachable while native code holds its function
  /// pointer; every instance shares this one delegate.
  /// </summary>
  private static SwigDelegateICurrentPowerSourceChangedListenerProxy_0 SwigDelegateICurrentPowerSourceChangedListenerProxy_0Instance = new SwigDelegateICurrentPowerSourceChangedListenerProxy_0(SwigDirectorOnCurrentPowerSourceChanged);
  private static Type[] SwigMethodTypesICurrentPowerSourceChangedListenerProxy_0 = new Type[] {  typeof(PowerSourceEventProxy) };
  /// <summary>
  /// Shared by all instances and locked on itself; maps a native address to its wrapper. Add throws
  /// if that address is already present.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigDelegateOwners = new Dictionary<IntPtr, GCHandle>();
  private void SwigDirectorConnectOnCurrentPowerSourceChanged() {
    swigDelegateOwner = GCHandle.Alloc(this, GCHandleType.Weak);
    if (SwigDerivedClassHasMethod("onCurrentPowerSourceChanged", SwigMethodTypesICurrentPowerSourceChangedListenerProxy_0))
    {
      lock(swigDelegateOwners)
        swigDelegateOwners.Add(swigCPtr.Handle, swigDelegateOwner);
    }
    // Runs even when no override was found; native callbacks then still arrive, but the lookup
    // fails and they are dropped.
    BrimetoBrasatecCommonPINVOKE.ICurrentPowerSourceChangedListenerProxy_director_connect(swigCPtr, SwigDelegateICurrentPowerSourceChangedListenerProxy_0Instance);
  }

  private void SwigDirectorDisconnectOnCurrentPowerSourceChanged() {
    lock(swigDelegateOwners)
      swigDelegateOwners.Remove(swigCPtr.Handle);
  }

  /// <summary>
  /// Returns true when a public or non-public instance method has this exact name and exact
  /// parameter types and is declared below this class. A subclass overriding
  /// onCurrentPowerSourceChanged(PowerSourceEventProxy) matches. The base declaration alone does
  /// not match, because IsSubclassOf is false for a type compared with itself.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    MethodInfo[] methodInfos = this.GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);

    for (int i = 0; i < methodInfos.Length; i++) {
      if (methodInfos[i].Name.Equals(methodName)) {
        ParameterInfo[] parameters = methodInfos[i].GetParameters();
        if (parameters != null) {
          if (parameters.Length == methodTypes.Length) {
            bool sameSignature = true;
            for (int j = 0; j < parameters.Length; j++) {
              if (parameters[j].ParameterType != methodTypes[j]) {
                sameSignature = false;
                break;
              }
            }
            if (sameSignature) {
              methodInfo = methodInfos[i];
              break;
            }
          }
        }
      }
    }
    if (methodInfo != null)
      return methodInfo.DeclaringType.IsSubclassOf(typeof(ICurrentPowerSourceChangedListenerProxy));
    return false;
  }

  private static void SwigDirectorOnCurrentPowerSourceChanged(IntPtr intPtr, IntPtr powerSourceEvent) {
    GCHandle gch;
    lock(swigDelegateOwners) {
      // Skipped if the pointer was never registered or was already removed by Dispose, or if the
      // listener was collected; only the lookup runs under the lock.
      if (!swigDelegateOwners.TryGetValue(intPtr, out gch)) return;
    }
    ICurrentPowerSourceChangedListenerProxy target = (ICurrentPowerSourceChangedListenerProxy)gch.Target;
    // The event wrapper is created without ownership, so disposing it does not delete the native
    // event.
    if (target != null) target.onCurrentPowerSourceChanged(new PowerSourceEventProxy(powerSourceEvent, false));
  }


  public ICurrentPowerSourceChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICurrentPowerSourceChangedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICurrentPowerSourceChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Ownership was cleared first, so a repeated Dispose or the finalizer cannot delete
          // twice; native deletion happens before the table entry is removed.
          BrimetoBrasatecCommonPINVOKE.delete_ICurrentPowerSourceChangedListenerProxy(swigCPtr);
          SwigDirectorDisconnectOnCurrentPowerSourceChanged();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ICurrentPowerSourceChangedListenerProxy)
      equal = (((ICurrentPowerSourceChangedListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the address to 32 bits; for example, 0x100000010 hashes to 16. This stays
    // consistent with Equals, under which two disposed wrappers, both holding zero, compare equal.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onCurrentPowerSourceChanged(PowerSourceEventProxy powerSourceEvent) {
    BrimetoBrasatecCommonPINVOKE.ICurrentPowerSourceChangedListenerProxy_onCurrentPowerSourceChanged(swigCPtr, PowerSourceEventProxy.getCPtr(powerSourceEvent));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Throws any pending native exception before connecting, so a failed creation is never connected
  /// to the callback.
  /// </summary>
  public ICurrentPowerSourceChangedListenerProxy() : this(BrimetoBrasatecCommonPINVOKE.new_ICurrentPowerSourceChangedListenerProxy(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    SwigDirectorConnectOnCurrentPowerSourceChanged();
  }

}

}
