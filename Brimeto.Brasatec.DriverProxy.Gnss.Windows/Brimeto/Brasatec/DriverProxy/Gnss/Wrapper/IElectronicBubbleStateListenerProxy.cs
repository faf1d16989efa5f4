/*
 * Bridges native electronic-bubble state callbacks into managed listeners. The public constructor
 * allocates a native counterpart, takes ownership of it and connects one static delegate to it.
 * When the native side fires, the static callback looks up the managed wrapper by native address
 * in a shared table and calls its onElectronicBubbleStateUpdate. A wrapper is entered in that
 * table only if a subclass overrides the method, so plain instances receive no callbacks. Dispose
 * deletes the native object and removes its table entry under a lock shared by all instances.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IElectronicBubbleStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// Weak handle stored in the instance table; it lets the callback reach this wrapper without
  /// keeping the wrapper alive.
  /// </summary>
  private GCHandle swigDirectorRef;

  /// <summary>
  /// Wraps an existing native object without connecting the director, so native callbacks on that
  /// object never reach an override in this wrapper.
  /// </summary>
  internal IElectronicBubbleStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IElectronicBubbleStateListenerProxy obj) {
    return (obj != null) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
  }

  ~IElectronicBubbleStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IElectronicBubbleStateListenerProxy(swigCPtr);
          // Runs while swigCPtr still holds the address used as the table key; resetting the
          // handle first would leave the entry behind.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IElectronicBubbleStateListenerProxy) {
      equal = (((IElectronicBubbleStateListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The base version forwards to the native implementation; a subclass overrides it to receive
  /// updates from native code.
  /// </summary>
  public virtual void onElectronicBubbleStateUpdate(ElectronicBubbleStateUpdateProxy electronicBubbleStateUpdate) {
    NativeBindings.IElectronicBubbleStateListenerProxy_onElectronicBubbleStateUpdate(swigCPtr, ElectronicBubbleStateUpdateProxy.GetCPtr(electronicBubbleStateUpdate));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The native object must exist and ownership must be recorded before its pointer is registered
  /// and connected.
  /// </summary>
  public IElectronicBubbleStateListenerProxy() : this(NativeBindings.new_IElectronicBubbleStateListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // A weak handle keeps the table from holding the wrapper alive; an undisposed, collected
    // listener leaves a stale entry.
    swigDirectorRef = GCHandle.Alloc(this, GCHandleType.Weak);
    // Registration requires an override whose parameter list is exactly one
    // ElectronicBubbleStateUpdateProxy.
    if (SwigDerivedClassHasMethod("onElectronicBubbleStateUpdate", swigMethodTypes0)) {
      lock(swigInstanceHandles) {
        swigInstanceHandles.Add(swigCPtr.Handle, swigDirectorRef);
      }
    }
    NativeBindings.IElectronicBubbleStateListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigInstanceHandles) {
      swigInstanceHandles.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Scans public and non-public instance methods for the name and exact parameter types and takes
  /// the first match. It returns true only when that method is declared in a subclass, so the base
  /// class's own method yields false.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;
    foreach (System.Reflection.MethodInfo candidate in GetType().GetMethods(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)) {
      if (candidate.Name != methodName)
        continue;
      System.Reflection.ParameterInfo[] parameters = candidate.GetParameters();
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
    return methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IElectronicBubbleStateListenerProxy));
  }

  public delegate void SwigDelegateIElectronicBubbleStateListenerProxy_0(IntPtr intPtr, IntPtr electronicBubbleStateUpdate);

  private static void SwigDirectoronElectronicBubbleStateUpdate(IntPtr intPtr, IntPtr electronicBubbleStateUpdate) {
    GCHandle handle;
    lock(swigInstanceHandles) {
      // A native object that was never registered or has been removed is skipped, as is a
      // listener that has already been collected.
      if (!swigInstanceHandles.TryGetValue(intPtr, out handle)) return;
    }
    IElectronicBubbleStateListenerProxy target = (IElectronicBubbleStateListenerProxy)handle.Target;
    // The update wrapper is created without ownership, so disposing or finalizing it leaves the
    // native update object to the native caller.
    if (target != null) target.onElectronicBubbleStateUpdate(new ElectronicBubbleStateUpdateProxy(electronicBubbleStateUpdate, false));
  }

  /// <summary>
  /// Kept in a static field so the delegate handed to native code stays reachable for the life of
  /// the process.
  /// </summary>
  private static SwigDelegateIElectronicBubbleStateListenerProxy_0 swigDelegate0 = new SwigDelegateIElectronicBubbleStateListenerProxy_0(SwigDirectoronElectronicBubbleStateUpdate);

  private static Type[] swigMethodTypes0 = new Type[] { typeof(ElectronicBubbleStateUpdateProxy) };

  /// <summary>
  /// Maps native object addresses to weak handles of their managed wrappers; it is shared by all
  /// instances and read or changed only under its own lock.
  /// </summary>
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigInstanceHandles = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();

}

}
