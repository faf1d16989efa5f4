/*
 * Lets C# code receive scan state changes from native code by subclassing this listener and
 * overriding onScanStateChange. The public constructor creates an owned native listener and
 * connects it: one shared static delegate is handed to the native side, and, only when a subclass
 * overrides the callback, a weak GCHandle to this object is stored in a static table keyed by the
 * native pointer. When native code fires, SwigDirectorScanStateChange finds the wrapper through
 * that table and calls its override. Dispose deletes an owned native listener and removes its
 * table entry.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Reflection;
using Metadata;

namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

public class IScanStateListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// This internal constructor only wraps an existing pointer and does not connect the callback, so
  /// native events for it never reach C# overrides.
  /// </summary>
  internal IScanStateListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IScanStateListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanStateListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanStateListenerProxy(swigCPtr);
          // The table entry is removed while swigCPtr still holds the native address used as its
          // key; zeroing the handle first would leave the entry behind.
          swigReleaseGCHandle();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    IScanStateListenerProxy p = obj as IScanStateListenerProxy;
    if (p == null) return false;
    return p.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onScanStateChange(ScanStateUpdateProxy scanStateUpdate) {
    // Calling the base method forwards the update to the native listener implementation.
    NativeScanner.ScanStateListenerProxyOnScanStateChange(swigCPtr, ScanStateUpdateProxy.getCPtr(scanStateUpdate));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  /// <summary>
  /// The pending exception from native creation is checked before connecting, so a failed creation
  /// registers nothing in the table.
  /// </summary>
  public IScanStateListenerProxy() : this(NativeScanner.NewScanStateListenerProxy(), true) {
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    SwigDirectorConnect();
  }

  private void SwigDirectorConnect() {
    // The handle is weak, so the table does not keep this object alive; once it is collected,
    // Target becomes null.
    GCHandle gch = GCHandle.Alloc(this, GCHandleType.Weak);
    swigGCHandle = gch;
    bool methodOverriden = swigDerivedClassHasMethod("onScanStateChange", swigMethodTypes0);
    if (methodOverriden) {
      lock (swigGCHandleControl) {
        // Only instances whose type overrides the callback are registered, so a plain
        // IScanStateListenerProxy gets no C# callbacks.
        swigGCHandleControl.Add(swigCPtr.Handle, swigGCHandle);
      }
    }
    NativeScanner.ScanStateListenerProxyDirectorConnect(swigCPtr, swigDelegate0);
  }

  private void swigReleaseGCHandle() {
    lock (swigGCHandleControl) {
      swigGCHandleControl.Remove(swigCPtr.Handle);
    }
  }

  private bool swigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    MethodInfo methodInfo = null;
    // Searches public and non-public instance methods, inherited ones included, for the first one
    // with this name and exactly matching parameter types. For a subclass override that method's
    // declaring type is the subclass, giving true; for a plain instance it is
    // IScanStateListenerProxy itself, and a type is not a subclass of itself, giving false.
    MethodInfo[] methodInfos = this.GetType().GetMethods(BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
    for (int i = 0; i < methodInfos.Length; i++)
      if (methodInfos[i].Name == methodName) {
        ParameterInfo[] parameters = methodInfos[i].GetParameters();
        if (parameters != null && parameters.Length == methodTypes.Length) {
          bool parametersMatch = true;
          for (int j = 0; j < parameters.Length; j++)
            if (parameters[j].ParameterType != methodTypes[j]) {
              parametersMatch = false;
              break;
            }
          if (parametersMatch) {
            methodInfo = methodInfos[i];
            break;
          }
        }
      }

    // Requires the found method to be declared on a subclass.
    return (methodInfo == null) ? false : methodInfo.DeclaringType.IsSubclassOf(typeof(IScanStateListenerProxy));
  }

  public delegate void SwigDelegateIScanStateListenerProxy_0(IntPtr intPtr, IntPtr scanStateUpdate);

  /// <summary>
  /// Held in a static field so the one delegate passed to native code stays reachable for as long
  /// as the type is loaded.
  /// </summary>
  private static SwigDelegateIScanStateListenerProxy_0 swigDelegate0 = new SwigDelegateIScanStateListenerProxy_0(SwigDirectorScanStateChange);

  private static Type[] swigMethodTypes0 = new Type[]{ typeof(ScanStateUpdateProxy) };

  private GCHandle swigGCHandle;

  /// <summary>
  /// Shared by all instances and read from native callbacks, so every access takes its lock.
  /// </summary>
  private static Dictionary<IntPtr,GCHandle> swigGCHandleControl = new Dictionary<IntPtr,GCHandle>();

  private static void SwigDirectorScanStateChange(IntPtr intPtr, IntPtr scanStateUpdate) {
    GCHandle gch;
    lock (swigGCHandleControl) {
      // Skipped if the native pointer was never registered or was already removed; only the
      // lookup runs under the table lock, and onScanStateChange is called after it is released.
      if (!swigGCHandleControl.TryGetValue(intPtr, out gch)) return;
    }
    ((IScanStateListenerProxy)gch.Target)?.onScanStateChange(new ScanStateUpdateProxy(scanStateUpdate, false));
  }

}

}
