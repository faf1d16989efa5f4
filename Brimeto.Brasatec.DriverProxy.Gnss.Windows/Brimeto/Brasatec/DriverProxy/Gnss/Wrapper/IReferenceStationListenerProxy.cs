/*
 * Lets managed code receive reference station updates from native code by subclassing this
 * listener and overriding onReferenceStationUpdate. The public constructor creates the native
 * listener and then connects it. Connecting registers the instance in a static map keyed by its
 * native address, but only when a subclass overrides the method. It also hands native code a
 * static delegate. When native code calls back, the delegate looks up the address, resolves the
 * weak handle and dispatches to the override. Dispose deletes an owned native object and removes
 * its registration.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Web;
using System.Windows;
using System.Reflection;
using System.Collections.Generic;


using Brimeto.Brasatec.DriverProxy.Common.Windows;
using App.Gnss;
using System;
using System.Runtime.InteropServices;

public class IReferenceStationListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle, so the registry entry does not keep the listener alive and its finalizer can
  /// still run.
  /// </summary>
  private GCHandle gch;

  internal IReferenceStationListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IReferenceStationListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IReferenceStationListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IReferenceStationListenerProxy(swigCPtr);
        // Only an owned listener is unregistered, and its entry is removed together with the
        // native object.
        SwigDirectorDisconnect();
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is IReferenceStationListenerProxy) && ((IReferenceStationListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Called whenever new reference station information become available through 
  /// the IReferenceStationProvider interface.
  /// </summary>
  /// <param name="referenceStationUpdate">
  /// Information on this reference stations currently stored in the 
  /// IReferenceStationProvider database. 
  /// </param>
  /// @see IReferenceStationProvider
  public virtual void onReferenceStationUpdate(ReferenceStationUpdateProxy referenceStationUpdate) {
    NativeBindings.IReferenceStationListenerProxy_onReferenceStationUpdate(swigCPtr, ReferenceStationUpdateProxy.GetCPtr(referenceStationUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IReferenceStationListenerProxy() : this(NativeBindings.new_IReferenceStationListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Connection runs only after the pending-error check, so a failed native construction
    // registers nothing.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    gch = GCHandle.Alloc(this, GCHandleType.Weak);
    // A listener that keeps the base implementation is never registered, and callbacks for its
    // address are dropped in SwigDirectorOnReferenceStationUpdate.
    if(SwigDerivedClassHasMethod("onReferenceStationUpdate", swigMethodTypes0)) {
      lock(swigDirectorMethods){
        swigDirectorMethods.Add(swigCPtr.Handle, gch);
      }
    }
    // The delegate is a static readonly field, so it stays reachable for as long as native code
    // may invoke it.
    NativeBindings.IReferenceStationListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigDirectorMethods){
      swigDirectorMethods.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Finds an instance method with this name whose parameter types match methodTypes exactly and in
  /// order. For example, onReferenceStationUpdate(ReferenceStationUpdateProxy) matches
  /// swigMethodTypes0, while an overload with another parameter type or count is skipped.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    int i;
    MethodInfo methodInfo = null;
    var allMethods = GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);

    for(i=0; i < allMethods.Length; i++){
      var method = allMethods[i];
      if(method.Name == methodName){
        var parameters = method.GetParameters();
        if(parameters != null && parameters.Length == methodTypes.Length){
          // diff stays true only while every parameter type matches, and it turns false at the
          // first mismatch.
          bool diff = true;
          for(var j=0; j < parameters.Length; j++){
            if(parameters[j].ParameterType != methodTypes[j]){
              diff = false;
              break;
            }
          }
          if(diff){
            methodInfo = method;
            break;
          }
        }
      }
    }
    if (methodInfo == null)
      return false;

    // GetMethods yields the most derived override, so a derived override reports a derived
    // DeclaringType and gives true. A method that is not overridden reports this class and gives
    // false.
    return (methodInfo.DeclaringType.IsSubclassOf(typeof(IReferenceStationListenerProxy)));
  }

  private static void SwigDirectorOnReferenceStationUpdate(IntPtr intPtr, IntPtr referenceStationUpdate) {
    GCHandle gch;
    lock(swigDirectorMethods){
      // An address with no registration is ignored.
      if (!swigDirectorMethods.TryGetValue(intPtr, out gch)) return;
    }
    // Target is null once the weakly held listener has been collected, and the call is then
    // dropped.
    var target = (IReferenceStationListenerProxy)gch.Target;
    if (target != null)
      target.onReferenceStationUpdate(new ReferenceStationUpdateProxy(referenceStationUpdate, false));
  }

  public delegate void SwigDelegateIReferenceStationListenerProxy_0(IntPtr intPtr, IntPtr referenceStationUpdate);

  private static readonly SwigDelegateIReferenceStationListenerProxy_0 swigDelegate0 = new SwigDelegateIReferenceStationListenerProxy_0(SwigDirectorOnReferenceStationUpdate);

  private readonly static Type[] swigMethodTypes0 = new Type[] { typeof(ReferenceStationUpdateProxy) };
  /// <summary>
  /// Maps a native listener address to its weak handle. It is shared by all instances and locked on
  /// each access.
  /// </summary>
  private static readonly Dictionary<IntPtr, GCHandle> swigDirectorMethods = new Dictionary<IntPtr, GCHandle>();

}

}
