/*
 * Connects native search-observation callbacks to managed listeners. The public constructor
 * creates the native object and then calls SwigDirectorConnect. That method registers a weak
 * handle in a static map keyed by the native pointer, but only when a subclass overrides
 * observationSearch, and it always hands a static delegate to native code. When native code calls
 * back, SwigDirectorObservationSearch looks up the pointer and, if the listener is still alive,
 * calls its observationSearch with a non-owning event wrapper. Dispose deletes the native object
 * and removes the map entry when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ISearchObservationsListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the map entry does not keep the listener alive; callbacks check Target for null.
  /// </summary>
  private GCHandle gcHandle;
  /// <summary>
  /// Stored in a static field so the delegate stays reachable and the function pointer held by
  /// native code remains valid.
  /// </summary>
  private static ObservationSearchCallback observationSearchDelegate = new ObservationSearchCallback(SwigDirectorObservationSearch);
  public delegate void ObservationSearchCallback(IntPtr intPtr, IntPtr arg0);
  /// <summary>
  /// Signature used to detect an override of observationSearch.
  /// </summary>
  private static Type[] observationSearchParameterTypes = new Type[] { typeof(SearchObservationsEventProxy) };
  /// <summary>
  /// Shared by all instances and guarded by locking on the dictionary itself.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> listenersByHandle = new Dictionary<IntPtr, GCHandle>();

  internal ISearchObservationsListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ISearchObservationsListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISearchObservationsListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ISearchObservationsListenerProxy(swigCPtr);
          RemoveListener();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool b = false;
    if (obj != null) {
      ISearchObservationsListenerProxy r = obj as ISearchObservationsListenerProxy;
      if (r != null) {
        b = swigCPtr.Handle.ToInt64() == r.swigCPtr.Handle.ToInt64();
      }
    }
    return b;
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual void observationSearch(SearchObservationsEventProxy arg0) {
    NativeBindings.CSharp_ISearchObservationsListenerProxy_observationSearch(swigCPtr, SearchObservationsEventProxy.GetHandleRef(arg0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ISearchObservationsListenerProxy() : this(NativeBindings.CSharp_new_ISearchObservationsListenerProxy(), true) {
    // Raises a failed native construction before anything is registered or connected.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    gcHandle = GCHandle.Alloc(this, GCHandleType.Weak);

    // A plain ISearchObservationsListenerProxy gets no map entry, so native callbacks for it do
    // nothing.
    if (SwigDerivedClassHasMethod("observationSearch", observationSearchParameterTypes)) {
      lock (listenersByHandle) {
        listenersByHandle.Add(swigCPtr.Handle, gcHandle);
      }
    }

    // The delegate is handed to native code whether or not an entry was added.
    NativeBindings.CSharp_ISearchObservationsListenerProxy_director_connect(swigCPtr, observationSearchDelegate);
  }

  private void RemoveListener() {
    lock (listenersByHandle) {
      listenersByHandle.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    // Searches the runtime type, so methods declared by subclasses are included.
    MethodInfo[] methods = this.GetType().GetMethods(BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);
    MethodInfo method = null;

    for (int i = 0; i < methods.Length; i++) {
      MethodInfo candidate = methods[i];
      if (candidate.Name != methodName) {
        continue;
      }
      ParameterInfo[] parameters = candidate.GetParameters();
      // For example, observationSearch(SearchObservationsEventProxy) matches, while an overload
      // taking (int) fails at j = 0.
      if (parameters != null && parameters.Length == methodTypes.Length) {
        bool matches = true;
        for (int j = 0; j < parameters.Length; j++) {
          if (parameters[j].ParameterType != methodTypes[j]) {
            matches = false;
            break;
          }
        }
        if (matches) {
          method = candidate;
          break;
        }
      }
    }

    // The base method's DeclaringType is this class itself, which is not a subclass of itself, so
    // this is true only when a subclass overrides the method.
    return method != null && method.DeclaringType.IsSubclassOf(typeof(ISearchObservationsListenerProxy));
  }

  /// <summary>
  /// Entry point for native callbacks; an unregistered pointer finds no entry and does nothing.
  /// </summary>
  private static void SwigDirectorObservationSearch(IntPtr intPtr, IntPtr arg0) {
    GCHandle gch;
    lock (listenersByHandle) {
      // The lookup happens under the lock, but the listener call below happens outside it.
      if (!listenersByHandle.TryGetValue(intPtr, out gch)) return;
    }
    // Target is null once the listener has been collected, because the handle is weak.
    ISearchObservationsListenerProxy target = (ISearchObservationsListenerProxy) gch.Target;
    // With false as the ownership argument, the event wrapper will not delete the native event.
    if (target != null) target.observationSearch(new SearchObservationsEventProxy(arg0, false));
  }
}

}
