/*
 * Wraps a native button listener so that a managed subclass can receive button-down, long-press
 * and button-up events. The public constructor creates the native object and then, for each of the
 * three events whose handler a subclass declares, records the instance under its native pointer in
 * that event's static map before passing all three static callback delegates to native code. When
 * native code raises an event, the matching static callback looks the pointer up in its map,
 * resolves the weak handle and calls the virtual handler on the managed object. Calling a handler
 * on the base class forwards to the native implementation instead. Dispose deletes an owned native
 * object and removes its pointer from all three maps.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IButtonListenerProxy : IDisposable {
  /// <summary>
  /// Native address of the wrapped object; it is set to zero on disposal, which turns any later
  /// Dispose into a no-op.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True only when this wrapper created the native object; it is cleared before the delete so the
  /// delete runs at most once.
  /// </summary>
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak handle, so being registered in the static maps does not keep this instance alive.
  /// </summary>
  private GCHandle swigGCHandle;

  internal IButtonListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IButtonListenerProxy obj) {
    // A null wrapper becomes a zero pointer for the native call.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IButtonListenerProxy() {
     Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Only owning wrappers reach this branch; wrappers built through the internal
          // constructor are never connected, so they have no map entries to remove.
          NativeBindings.CSharp_delete_IButtonListenerProxy(swigCPtr);
          swigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Runs even when the pointer was already zero, so a second Dispose call also suppresses
      // finalization.
      GC.SuppressFinalize(this);
    }
  }

    public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IButtonListenerProxy)
      equal = (((IButtonListenerProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the address to 32 bits; equal addresses still give equal hashes, which is all
    // Equals needs.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onButtonDown(ButtonTypeProxy type) {
    // The native call cannot throw into managed code directly, so an error is queued during the
    // call and rethrown here.
    NativeBindings.CSharp_IButtonListenerProxy_onButtonDown(swigCPtr, (int)type);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void onButtonLongPressed(ButtonTypeProxy type) {
    NativeBindings.CSharp_IButtonListenerProxy_onButtonLongPressed(swigCPtr, (int)type);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void onButtonUp(ButtonTypeProxy type) {
    NativeBindings.CSharp_IButtonListenerProxy_onButtonUp(swigCPtr, (int)type);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public delegate void ButtonDownCallback(IntPtr intPtr, int type);
  public delegate void ButtonLongPressCallback(IntPtr intPtr, int type);
  public delegate void ButtonUpCallback(IntPtr intPtr, int type);

  private static ButtonDownCallback swigDelegate0;
  private static ButtonLongPressCallback swigDelegate1;
  private static ButtonUpCallback swigDelegate2;

  /// <summary>
  /// Parameter list a subclass handler must match exactly to be treated as an override of
  /// onButtonDown.
  /// </summary>
  private static Type[] swigMethodTypes0 = new Type[] { typeof(ButtonTypeProxy) };
  /// <summary>
  /// Static map from native pointer to weak handle, shared by every instance and locked on itself
  /// for each access.
  /// </summary>
  private static Dictionary<IntPtr, GCHandle> swigMethodMap0 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes1 = new Type[] { typeof(ButtonTypeProxy) };
  private static Dictionary<IntPtr, GCHandle> swigMethodMap1 = new Dictionary<IntPtr, GCHandle>();
  private static Type[] swigMethodTypes2 = new Type[] { typeof(ButtonTypeProxy) };
  private static Dictionary<IntPtr, GCHandle> swigMethodMap2 = new Dictionary<IntPtr, GCHandle>();

  /// <summary>
  /// The native object must exist and its creation must have succeeded before connecting, because
  /// registration is keyed by its pointer.
  /// </summary>
  public IButtonListenerProxy() : this(NativeBindings.CSharp_new_IButtonListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigGCHandle = gch;

    if (SwigDerivedClassHasMethod("onButtonDown", swigMethodTypes0)) {
      lock(swigMethodMap0) {
        swigMethodMap0.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    if (SwigDerivedClassHasMethod("onButtonLongPressed", swigMethodTypes1)) {
      lock(swigMethodMap1) {
        swigMethodMap1.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    if (SwigDerivedClassHasMethod("onButtonUp", swigMethodTypes2)) {
      lock(swigMethodMap2) {
        swigMethodMap2.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    // All three delegates are always passed; whether a callback reaches managed code depends only
    // on the map entries added above.
    NativeBindings.CSharp_IButtonListenerProxy_director_connect(swigCPtr, swigDelegate0, swigDelegate1, swigDelegate2);
  }

  private void swigDirectorDisconnect() {
    lock(swigMethodMap0) {
      swigMethodMap0.Remove(swigCPtr.Handle);
    }
    lock(swigMethodMap1) {
      swigMethodMap1.Remove(swigCPtr.Handle);
    }
    lock(swigMethodMap2) {
      swigMethodMap2.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    // Includes inherited and non-public instance methods, so an override declared anywhere in the
    // subclass chain is found.
    MethodInfo[] methodInfos = GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic);
    for (int i = 0; i < methodInfos.Length; ++i) {
      if (methodInfos[i].Name.Equals(methodName)) {
        ParameterInfo[] parameters = methodInfos[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool isMatch = true;
          for (int j = 0; (j < parameters.Length) && isMatch == true; ++j) {
            if (parameters[j].ParameterType != methodTypes[j]) {
              isMatch = false;
            }
          }
          if (isMatch == true) {
            methodInfo = methodInfos[i];
            break;
          }
        }
      }
    }
    // The base class's own declaration fails this test, since a type is not a subclass of
    // itself.
    if (methodInfo != null && methodInfo.DeclaringType.IsSubclassOf(typeof(IButtonListenerProxy)))
      return true;
    else
      return false;
  }
  /// <summary>
  /// Keeping the delegates in static fields keeps them reachable after they are handed to native
  /// code.
  /// </summary>
  static IButtonListenerProxy() {
    swigDelegate0 = new ButtonDownCallback(SwigDirectoronButtonDownImpl0);
    swigDelegate1 = new ButtonLongPressCallback(SwigDirectoronButtonLongPressedImpl1);
    swigDelegate2 = new ButtonUpCallback(SwigDirectoronButtonUpImpl2);
  }

  private static void SwigDirectoronButtonDownImpl0(IntPtr intPtr, int type) {
    GCHandle gch;
    lock(IButtonListenerProxy.swigMethodMap0) {
      // Nothing to call if the pointer was never registered or has already been removed.
      if (!IButtonListenerProxy.swigMethodMap0.TryGetValue(intPtr, out gch)) return;
    }
    // The target is null once the instance has been collected, in which case the event is dropped.
    IButtonListenerProxy target = (IButtonListenerProxy)gch.Target;
    if (target != null) target.onButtonDown((ButtonTypeProxy)type);
  }

  private static void SwigDirectoronButtonLongPressedImpl1(IntPtr intPtr, int type) {
    GCHandle gch;
    lock(IButtonListenerProxy.swigMethodMap1) {
      if (!IButtonListenerProxy.swigMethodMap1.TryGetValue(intPtr, out gch)) return;
    }
    IButtonListenerProxy target = (IButtonListenerProxy)gch.Target;
    if (target != null) target.onButtonLongPressed((ButtonTypeProxy)type);
  }

  private static void SwigDirectoronButtonUpImpl2(IntPtr intPtr, int type) {
    GCHandle gch;
    lock(IButtonListenerProxy.swigMethodMap2) {
      if (!IButtonListenerProxy.swigMethodMap2.TryGetValue(intPtr, out gch)) return;
    }
    IButtonListenerProxy target = (IButtonListenerProxy)gch.Target;
    if (target != null) target.onButtonUp((ButtonTypeProxy)type);
  }

}
}
