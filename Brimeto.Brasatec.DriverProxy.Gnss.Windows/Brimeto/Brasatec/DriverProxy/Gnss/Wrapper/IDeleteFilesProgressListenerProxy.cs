/*
 * Wraps a native delete-files progress listener so that managed code can call it and can also
 * receive its callbacks. The public constructor creates a native listener and owns it. It then
 * registers a weak handle to this wrapper in a static table keyed by the native address, but only
 * when a subclass overrides onDeleteProgressUpdate. Native callbacks arrive through one shared
 * static delegate, which finds the wrapper in that table and forwards the call to the override.
 * Disposing an owning wrapper deletes the native object and removes its table entry.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IDeleteFilesProgressListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  public delegate void SwigDelegateIDeleteFilesProgressListenerProxy_0(IntPtr intPtr, IntPtr deleteProgress);

  internal IDeleteFilesProgressListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IDeleteFilesProgressListenerProxy obj) {
    // A null wrapper maps to a zero handle, which the native side receives as a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDeleteFilesProgressListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          // Ownership is cleared before the native delete and the handle is zeroed below, so any
          // later Dispose call does nothing.
          swigCMemOwn = false;
          NativeBindings.delete_IDeleteFilesProgressListenerProxy(swigCPtr);
          swigCleanup();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (!(obj is IDeleteFilesProgressListenerProxy)) return false;
    // Equality is by native address, so two distinct wrappers over the same native listener
    // compare equal.
    return ((IDeleteFilesProgressListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // The address is cut to 32 bits, so 0x1_0000_0010 hashes to 16; equal addresses still give
    // equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onDeleteProgressUpdate(DeleteFilesProgressProxy deleteProgress) {
    // Without an override this runs the native implementation; a native error is stored as a
    // pending exception and rethrown here.
    NativeBindings.IDeleteFilesProgressListenerProxy_onDeleteProgressUpdate(swigCPtr, DeleteFilesProgressProxy.GetCPtr(deleteProgress));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IDeleteFilesProgressListenerProxy() : this(NativeBindings.new_IDeleteFilesProgressListenerProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // Connecting happens after the pending-exception check, so a failed native construction never
    // gets a callback registration.
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // The handle is weak, so the table does not keep the wrapper alive; after collection,
    // callbacks find a null target and are dropped.
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigGCHandle = gch;
    // A wrapper that doesn't override the callback is never added, so native callbacks for it
    // return early without reaching managed handlers.
    if (SwigDerivedClassHasMethod("onDeleteProgressUpdate", swigMethodTypes0)) {
	lock(swigInstances) {
		// Add throws if this native address is already registered; swigCleanup removes the entry
		// when the owned native object is deleted.
		swigInstances.Add(swigCPtr.Handle, swigGCHandle);
	}
    }
    // The delegate is held in a static field, so it stays reachable for as long as native code may
    // call it.
    NativeBindings.IDeleteFilesProgressListenerProxy_director_connect(swigCPtr, swigDelegate0);
  }

  private void swigCleanup() {
    lock(swigInstances) {
      swigInstances.Remove(swigCPtr.Handle);
    }
  }

  /// <summary>
  /// Scans public and non-public instance methods by name and exact parameter types; the match must
  /// be declared on a subclass.
  /// </summary>
  private bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo2 = null;
    MethodInfo[] methodInfos = this.GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
    for(int i = 0; i < methodInfos.Length; i++) {
      if (methodInfos[i].Name.Equals(methodName)) {
        ParameterInfo[] parameterInfo = methodInfos[i].GetParameters();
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
    // IsSubclassOf is false for the class itself, so this class's own declaration doesn't count;
    // only an override declared in a subclass does.
    return methodInfo2 != null && methodInfo2.DeclaringType.IsSubclassOf(typeof(IDeleteFilesProgressListenerProxy));
  }

  private static SwigDelegateIDeleteFilesProgressListenerProxy_0 swigDelegate0 = new SwigDelegateIDeleteFilesProgressListenerProxy_0(SwigDirectorupdateDeleteProgress);
  private static Type[] swigMethodTypes0 = new Type[] { typeof(DeleteFilesProgressProxy) };

  private static void SwigDirectorupdateDeleteProgress(IntPtr intPtr, IntPtr deleteProgress) {
    GCHandle gch;
    lock(swigInstances) {
      // The lock covers only the lookup; the handler below runs outside it.
      if (!swigInstances.TryGetValue(intPtr, out gch)) return;
    }
    IDeleteFilesProgressListenerProxy target = (IDeleteFilesProgressListenerProxy)gch.Target;
    // The progress pointer is wrapped without ownership (false), so disposing that wrapper leaves
    // the native progress object alone.
    if (target != null) target.onDeleteProgressUpdate(new DeleteFilesProgressProxy(deleteProgress, false));
  }

  private static Dictionary<IntPtr, GCHandle> swigInstances = new Dictionary<IntPtr,GCHandle>();
  private GCHandle swigGCHandle;
}

}
