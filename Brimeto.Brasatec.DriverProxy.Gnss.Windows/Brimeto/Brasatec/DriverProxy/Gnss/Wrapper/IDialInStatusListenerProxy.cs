/*
 * Bridges a native dial-in status listener to managed code in both directions. Calling
 * onDialInStatusChanged on a plain instance runs the native implementation, while a subclass
 * override receives status changes raised natively. Construction allocates and owns the native
 * listener, checks for a pending native exception, and then hooks up the static callback delegate.
 * Native callbacks find their wrapper through a static table of weak handles keyed by native
 * address. Entries are added only for overriding subclasses and removed when an owning wrapper is
 * disposed.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IDialInStatusListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  public delegate void SwigDelegateIDialInStatusListenerProxy_0(IntPtr intPtr, IntPtr dialInStatusUpdate);

  internal IDialInStatusListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IDialInStatusListenerProxy obj) {
    // Callers may pass a null listener; it becomes a zero pointer on the native side.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDialInStatusListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // A wrapper that doesn't own its native object only forgets the pointer and leaves the
      // native listener in place.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IDialInStatusListenerProxy(swigCPtr);
          swigCleanup();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (!(obj is IDialInStatusListenerProxy)) return false;
    return ((IDialInStatusListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // On 64-bit, addresses that differ only above bit 31 share a hash code; Equals still tells
    // them apart.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onDialInStatusChanged(DialInStatusUpdateProxy dialInStatusUpdate) {
    NativeBindings.IDialInStatusListenerProxy_onDialInStatusChanged(swigCPtr, DialInStatusUpdateProxy.GetCPtr(dialInStatusUpdate));
    // Errors raised natively are queued and surface here as managed exceptions.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IDialInStatusListenerProxy() : this(NativeBindings.new_IDialInStatusListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // The handle is allocated for every instance but stored in the table only when the check below
    // succeeds.
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigGCHandle = gch;
    if (SwigDerivedClassHasMethod("onDialInStatusChanged", swigMethodTypes0)) {
	lock(swigInstances) {
		// The key is the native address, which the callback receives as its first argument.
		swigInstances.Add(swigCPtr.Handle, swigGCHandle);
	}
    }
    NativeBindings.IDialInStatusListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void swigCleanup() {
    lock(swigInstances) {
      swigInstances.Remove(swigCPtr.Handle);
    }
  }

  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo2 = null;
    MethodInfo[] methodInfos = this.GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
    for(int i = 0; i < methodInfos.Length; i++) {
      if (methodInfos[i].Name.Equals(methodName)) {
        ParameterInfo[] parameterInfo = methodInfos[i].GetParameters();
        // The parameter count and each exact type must match swigMethodTypes0, so an overload with
        // a different parameter type is not treated as the override.
        if (parameterInfo != null && parameterInfo.Length == methodTypes.Length) {
          bool paramsMatch = true;
          for (int j = 0; j < parameterInfo.Length; j++) {
            if (parameterInfo[j].ParameterType != methodTypes[j]) {
              paramsMatch = false;
              break;
            }
          }
          if (paramsMatch) {
            methodInfo2 = methodInfos[i];
            break;
          }
        }
      }
    }
    // A method declared only on this class yields false, so the base version never registers a
    // callback route.
    return methodInfo2 != null && methodInfo2.DeclaringType.IsSubclassOf(typeof(IDialInStatusListenerProxy));
  }

  private static SwigDelegateIDialInStatusListenerProxy_0 swigDelegate0 = new SwigDelegateIDialInStatusListenerProxy_0(SwigDirectoronUpdate);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(DialInStatusUpdateProxy) };

  private static void SwigDirectoronUpdate(IntPtr intPtr, IntPtr dialInStatusUpdate) {
    GCHandle gch;
    lock(swigInstances) {
      // Unknown addresses, such as listeners whose class doesn't override the callback, are
      // ignored.
      if (!swigInstances.TryGetValue(intPtr, out gch)) return;
    }
    IDialInStatusListenerProxy target = (IDialInStatusListenerProxy)gch.Target;
    // The update is wrapped as non-owning, so the native side keeps responsibility for it; a
    // collected wrapper gives a null target and the call is skipped.
    if (target != null) target.onDialInStatusChanged(new DialInStatusUpdateProxy(dialInStatusUpdate, false));
  }

  private static Dictionary<IntPtr, GCHandle> swigInstances = new Dictionary<IntPtr,GCHandle>();
  private GCHandle swigGCHandle;
}

}
