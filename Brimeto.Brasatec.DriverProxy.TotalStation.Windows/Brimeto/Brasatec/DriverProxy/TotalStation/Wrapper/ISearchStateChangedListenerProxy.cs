/*
 * Wraps a native listener so that a managed subclass can receive search-state-changed callbacks
 * from native code. The public constructor creates an owned native object, and SwigInit then
 * connects a static delegate. When searchStateChanged is overridden, SwigInit also stores a weak
 * GCHandle in a static table keyed by the native pointer. The native side calls
 * SwigDirectorsearchStateChanged with that pointer, which looks up the handle and calls the
 * managed override. Dispose, also reached from the finalizer, deletes an owned native object and
 * then removes its table entry.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ISearchStateChangedListenerProxy : IDisposable {
  /// <summary>
  /// Native address of the wrapped object; HandleRef keeps this wrapper reachable while a native
  /// call uses it.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; it is cleared first so the delete runs at most
  /// once.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle, so the static table does not keep the listener alive; its Target becomes null
  /// once the listener is collected.
  /// </summary>
  GCHandle gch;

  /// <summary>
  /// Wraps an existing pointer without calling SwigInit, so nothing is added to the table and
  /// callbacks for this pointer find no entry.
  /// </summary>
  internal ISearchStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ISearchStateChangedListenerProxy obj) {
    // A null wrapper maps to a zero pointer for the native call.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISearchStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock serialises an explicit Dispose with the finalizer, and a zero handle makes any
    // later call skip the native delete.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ISearchStateChangedListenerProxy(swigCPtr);
          // Must run before the handle is zeroed, because it removes the table entry keyed by
          // swigCPtr.Handle; it only runs for owned instances.
          swigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    ISearchStateChangedListenerProxy other = obj as ISearchStateChangedListenerProxy;
    if (other == null)
      return false;
    // Equality is by native address, so two wrappers around the same pointer compare equal.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // Truncates the address to int, which keeps the hash equal for wrappers that are equal.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void searchStateChanged(SearchStateChangedEventProxy arg0) {
    NativeBindings.CSharp_ISearchStateChangedListenerProxy_searchStateChanged(swigCPtr, SearchStateChangedEventProxy.GetCPtr(arg0));
    // Rethrows an exception that the native call queued instead of letting it cross the native
    // boundary.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ISearchStateChangedListenerProxy() : this(NativeBindings.CSharp_new_ISearchStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigInit();
  }

private void SwigInit()
{
  // Allocated for every constructed instance, though it is only stored in the table when an
  // override exists.
  gch = GCHandle.Alloc(this, GCHandleType.Weak);

  // Registers only when a subclass overrides searchStateChanged; for a plain instance the lookup
  // in the callback finds nothing and the event is skipped.
  if(this.swigMethodExists("searchStateChanged", searchStateChangedSignatureTypes))
  {
    lock(instances)
    {
      instances.Add(swigCPtr.Handle, gch);
    }
  }
  NativeBindings.CSharp_ISearchStateChangedListenerProxy_director_connect(swigCPtr, searchStateChangedSwigDelegate0);
}

private void swigDirectorDisconnect() {
  lock(instances) {
    instances.Remove(swigCPtr.Handle);
  }
}

/// <summary>
/// Scans public and non-public instance methods of the runtime type for the name, stopping at the
/// first whose parameter types match methodTypes exactly in count and order.
/// </summary>
private bool swigMethodExists(string methodName, Type[] methodTypes) {
  int i = 0;
  System.Reflection.MethodInfo method = null;
  System.Reflection.MethodInfo[] methods = GetType().GetMethods(global::System.Reflection.BindingFlags.Instance | global::System.Reflection.BindingFlags.Public | global::System.Reflection.BindingFlags.NonPublic);
  for (i = 0; i < methods.Length; ++i){
    if (methods[i].Name == methodName) {
      System.Reflection.ParameterInfo[] parameters = methods[i].GetParameters();
      if ((parameters != null) && (parameters.Length == methodTypes.Length)) {
        bool found = true;
        for (int j = 0; j < parameters.Length; ++j) {
          if (parameters[j].ParameterType != methodTypes[j]) {
             found = false;break;
          }
        }
        if (found) {
          method = methods[i];
          break;
        }
      }
    }
  }

  // The match must be declared on a subclass, so the base method or an unrelated method of the same
  // name does not count.
  return (method != null) && method.DeclaringType.IsSubclassOf(typeof(ISearchStateChangedListenerProxy));
}


private static Type[] searchStateChangedSignatureTypes = new Type[] { typeof(SearchStateChangedEventProxy) };

  public delegate void SwigDelegateISearchStateChangedListenerProxy_0(IntPtr intPtr, IntPtr arg0);

  /// <summary>
  /// Kept in a static field so the delegate handed to native code stays reachable for as long as
  /// the type is loaded.
  /// </summary>
  private static SwigDelegateISearchStateChangedListenerProxy_0 searchStateChangedSwigDelegate0 = new SwigDelegateISearchStateChangedListenerProxy_0(SwigDirectorsearchStateChanged);

  /// <summary>
  /// Maps native pointer to listener handle; guarded by locking the dictionary itself.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> instances = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();

  private static void SwigDirectorsearchStateChanged(IntPtr intPtr, IntPtr arg0) {
    GCHandle gch;
    lock(instances) {
      // Only the lookup is locked; the override runs outside the lock, so a slow handler does not
      // block registration or disposal.
      if (!instances.TryGetValue(intPtr, out gch)) return;
    }
    ISearchStateChangedListenerProxy target = (ISearchStateChangedListenerProxy)gch.Target;
    // The event wrapper is built with ownership false, so disposing it does not delete the native
    // event, and a collected listener is skipped.
    if (target != null) target.searchStateChanged(new SearchStateChangedEventProxy(arg0, false));
  }

}

}
