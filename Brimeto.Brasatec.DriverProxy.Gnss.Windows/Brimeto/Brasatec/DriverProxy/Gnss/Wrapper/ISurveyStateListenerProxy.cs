/*
 * Wraps a native survey state listener and lets managed subclasses receive its callbacks. The
 * public constructor creates an owning native listener and, if the subclass overrides
 * onSurveyStateChanged, stores it in a static table keyed by native address that holds weak
 * references. Native code calls back through one static delegate, which looks up the address and
 * invokes the override. Dispose deletes the native listener and removes the table entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;

public partial class ISurveyStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle to this wrapper, so the static table does not keep the listener alive.
  /// </summary>
  private GCHandle swigHandle;
  /// <summary>
  /// Kept in a static field so the delegate handed to native code stays reachable for the life of
  /// the process.
  /// </summary>
  private static SwigDelegateISurveyStateListenerProxy_0 swigDelegate0 = new SwigDelegateISurveyStateListenerProxy_0(SwigDirectorMethodISurveyStateListenerProxy_0);
  /// <summary>
  /// Parameter signature used to check whether a subclass overrides onSurveyStateChanged.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] { typeof(SurveyStateUpdateProxy) };
  /// <summary>
  /// Maps native listener addresses to their managed wrappers; every access locks the table itself.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigObjectTable = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
  
  public delegate void SwigDelegateISurveyStateListenerProxy_0(IntPtr intPtr, IntPtr surveyStateUpdate);

  /// <summary>
  /// Wrappers built from an existing native address skip SwigDirectorConnect, so they never receive
  /// callbacks.
  /// </summary>
  internal ISurveyStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetListenerHandle(ISurveyStateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }
  
  ~ISurveyStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_ISurveyStateListenerProxy(swigCPtr);
          // Only owning wrappers remove their table entry, keyed by the handle before it is set to
          // zero below.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ISurveyStateListenerProxy) {
      System.IntPtr objPtr = ((ISurveyStateListenerProxy)obj).swigCPtr.Handle;
      equal = (objPtr == swigCPtr.Handle);
    } else {
        equal = false;
    }

    return equal;
  }

  public override int GetHashCode()
  {
       return (int)swigCPtr.Handle.ToInt64(); 
  }
    
  public virtual void onSurveyStateChanged(SurveyStateUpdateProxy surveyStateUpdate) {
    App.Gnss.NativeBindings.ISurveyStateListenerProxy_onSurveyStateChanged(swigCPtr, SurveyStateUpdateProxy.GetCPtr(surveyStateUpdate));
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native object is created first; if that call left an exception pending, connecting is
  /// skipped and the exception is thrown.
  /// </summary>
  public ISurveyStateListenerProxy() : this(App.Gnss.NativeBindings.new_ISurveyStateListenerProxy(), true) {
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    swigHandle = GCHandle.Alloc(this, GCHandleType.Weak);
    // Only instances whose class overrides onSurveyStateChanged are added to the table; for any
    // other instance the callback finds no entry and returns.
    if(SwigIsMethodOverriden("onSurveyStateChanged", swigMethodTypes0)) {
      lock(swigObjectTable) {
        swigObjectTable.Add(swigCPtr.Handle, swigHandle);
      }
    }
    App.Gnss.NativeBindings.ISurveyStateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigObjectTable) {
      swigObjectTable.Remove(swigCPtr.Handle);
    }
  }

  private static void SwigDirectorMethodISurveyStateListenerProxy_0(IntPtr intPtr, IntPtr surveyStateUpdate) {
    GCHandle gch;
    System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigObjectTable = ISurveyStateListenerProxy.swigObjectTable;
    lock(swigObjectTable) {
      // Does nothing if the address was never registered, was already removed by Dispose, or the
      // listener has already been collected.
      if (!swigObjectTable.TryGetValue(intPtr, out gch)) return;
    }
    ISurveyStateListenerProxy target = (ISurveyStateListenerProxy)gch.Target;
    if (target == null) return;
    // The update is wrapped as non-owning, so disposing it never deletes the native object passed
    // in by the caller.
    target.onSurveyStateChanged(new SurveyStateUpdateProxy(surveyStateUpdate, false));
  }
}

}
