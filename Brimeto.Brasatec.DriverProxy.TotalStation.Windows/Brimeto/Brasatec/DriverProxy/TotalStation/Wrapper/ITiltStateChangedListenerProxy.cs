/*
 * Wraps a native tilt-state listener so managed code can both call it and receive its callbacks.
 * The public constructor creates and owns a native object, then connects it: a weak handle to the
 * wrapper goes into a static dictionary keyed by the native pointer, and one static delegate is
 * passed to native code. When native code invokes that delegate, SwigDirectortiltStateChanged
 * looks up the wrapper by pointer and calls its tiltStateChanged. Only subclasses that declare
 * their own tiltStateChanged are registered. Dispose deletes the native object and then removes
 * the registration.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITiltStateChangedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True while this wrapper must delete the native object; it is cleared before deletion so a
  /// later Dispose from the finalizer cannot delete twice.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// The handle is weak, so the registry does not keep the wrapper alive; once the wrapper is
  /// collected, the handle's Target reads null.
  /// </summary>
  private GCHandle swigSelf;

  internal ITiltStateChangedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ITiltStateChangedListenerProxy obj) {
    // A null wrapper maps to a zero pointer, so native calls receive a null object.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltStateChangedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITiltStateChangedListenerProxy(swigCPtr);
          // This must run before swigCPtr is reset below, because Remove looks up the still-set
          // pointer; with a zero key the entry would stay.
          SwigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // This runs even when the pointer was already zero, so repeated Dispose calls are harmless.
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    ITiltStateChangedListenerProxy other = obj as ITiltStateChangedListenerProxy;
    if (other == null)
      return false;
    // Two wrappers are equal when they point at the same native address, even if they are distinct
    // managed objects.
    return other.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual void tiltStateChanged(TiltStateChangedEventProxy tiltStateChangedEvent) {
    NativeBindings.CSharp_ITiltStateChangedListenerProxy_tiltStateChanged(swigCPtr, TiltStateChangedEventProxy.GetHandleRef(tiltStateChangedEvent));
    // Native errors are stored as a pending exception and rethrown here, after the native call
    // returns.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITiltStateChangedListenerProxy() : this(NativeBindings.CSharp_new_ITiltStateChangedListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Connecting comes after the exception check, so a failed native construction is never
    // registered.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    swigSelf = GCHandle.Alloc(this, GCHandleType.Weak);
    // A plain ITiltStateChangedListenerProxy instance finds tiltStateChanged declared on the base
    // class, so it is not added to the registry.
    if (SwigDerivedClassHasMethod("tiltStateChanged", swigMethodTypes0)) {
      lock(swigDirectorRefs) {
        swigDirectorRefs.Add(swigCPtr.Handle, swigSelf);
      }
    }
    NativeBindings.CSharp_ITiltStateChangedListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void SwigDirectorDisconnect() {
    lock(swigDirectorRefs) {
      swigDirectorRefs.Remove(swigCPtr.Handle);
    }
  }

  // Derived Reference methods detection
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo methodInfo = null;

    {
      // This scans the runtime type's public and non-public instance methods, so overrides in
      // subclasses are found too.
      var methods = this.GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
      for (int i = 0; i < methods.Length; i++) {
        {
          if (methods[i].Name == methodName) {
            {
              var parameters = methods[i].GetParameters();
              if (parameters==null || parameters.Length != methodTypes.Length)
                continue;
              var methodTypesAreEqual = true;
              for (var j = 0; j < parameters.Length; j++) {
                // Parameter types must match exactly and in order; a single differing type rejects
                // that overload.
                if (parameters[j].ParameterType != methodTypes [j]) {
                  methodTypesAreEqual = false;
                  break;
                }
              }
              if (!methodTypesAreEqual)
                continue;
              methodInfo = methods[i];
              break;
            }
          }
        }
      }
    }

    if (methodInfo == null)
      return false;

    // The matching method must be declared on a subclass to count.
    return methodInfo.DeclaringType.IsSubclassOf(typeof(ITiltStateChangedListenerProxy));
  }

  private static void SwigDirectortiltStateChanged(IntPtr intPtr, IntPtr tiltStateChangedEvent) {
    GCHandle gch;
    // The lock guards the shared dictionary against concurrent Add and Remove.
    lock(swigDirectorRefs) {
      // Nothing to call if no listener was registered under this native pointer.
      if (!swigDirectorRefs.TryGetValue(intPtr, out gch)) return;
    }
    ITiltStateChangedListenerProxy target = (ITiltStateChangedListenerProxy)gch.Target;
    // The event wrapper is built with ownership false, so disposing it leaves the native event
    // alive.
    if (target != null) target.tiltStateChanged(new TiltStateChangedEventProxy(tiltStateChangedEvent, false));
  }
  /// <summary>
  /// Holding the delegate in a static field keeps it from being collected while native code may
  /// still call it.
  /// </summary>
  private static TiltStateChangedCallback swigDelegate0 = new TiltStateChangedCallback(SwigDirectortiltStateChanged);

  public delegate void TiltStateChangedCallback(IntPtr intPtr, IntPtr tiltStateChangedEvent);
  private static Type[] swigMethodTypes0 = new Type[]{ typeof(TiltStateChangedEventProxy) };
  private static System.Collections.Generic.Dictionary<IntPtr, GCHandle> swigDirectorRefs = new System.Collections.Generic.Dictionary<IntPtr, GCHandle>();
}

}
