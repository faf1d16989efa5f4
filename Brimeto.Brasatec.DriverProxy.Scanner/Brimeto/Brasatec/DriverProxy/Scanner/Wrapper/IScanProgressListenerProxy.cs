/*
 * Wraps a native scan-progress listener so managed code can call its native onScanProgress and
 * also receive native progress callbacks through an override. The public constructor creates and
 * owns the native object. InitializeUnmanagedMemberHandlers then stores a weak handle to the
 * wrapper in a static dictionary keyed by the native pointer and connects one shared static
 * delegate. The static handler looks up each native callback's pointer and forwards it to the
 * managed onScanProgress, while Dispose deletes the owned object and drops its entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {
using System;
using System.Runtime.InteropServices;
using System.Reflection;
using System.Collections.Generic;
using Metadata;

public class IScanProgressListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  /// <summary>
  /// Weak, so the dictionary entry does not keep the wrapper alive; its Target becomes null once
  /// the wrapper is collected.
  /// </summary>
  private GCHandle swigSelf;

  public delegate void NativeScanProgressCallback(IntPtr intPtr, IntPtr scanProgressUpdate);

  /// <summary>
  /// With cMemoryOwn false this path skips InitializeUnmanagedMemberHandlers, so the wrapper is
  /// never registered for callbacks and Dispose never deletes the native object.
  /// </summary>
  internal IScanProgressListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IScanProgressListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanProgressListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Zeroing the handle makes later calls, including the finalizer's, do nothing; deletion and
  /// dictionary removal happen only for an owning wrapper.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanProgressListenerProxy(swigCPtr);
          Release();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (ReferenceEquals(this, obj))
      return true;
    IScanProgressListenerProxy other = obj as IScanProgressListenerProxy;
    if (other == null)
      return false;
    // Separate wrappers over the same native pointer compare equal.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The base version runs the native implementation; a native error is recorded as a pending
  /// exception and rethrown here once the call returns.
  /// </summary>
  public virtual void onScanProgress(ScanProgressUpdateProxy scanProgressUpdate) {
    NativeScanner.ScanProgressListenerProxyOnScanProgress(swigCPtr, ScanProgressUpdateProxy.GetCPtr(scanProgressUpdate));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public IScanProgressListenerProxy() : this(NativeScanner.NewScanProgressListenerProxy(), true) {
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    InitializeUnmanagedMemberHandlers();
  }

  private void InitializeUnmanagedMemberHandlers() {
    swigSelf = GCHandle.Alloc(this, GCHandleType.Weak);
    // The wrapper is registered for lookup only when the type's onScanProgress with a
    // ScanProgressUpdateProxy parameter is declared in a subclass.
    if (SwigDerivedClassHasMethod("onScanProgress", onScanProgress_methodTypes)) {
      lock (swigDelegateIScanProgressListenerProxyToGch) {
        swigDelegateIScanProgressListenerProxyToGch.Add(swigCPtr.Handle, swigSelf);
      }
    }
    
    // The static delegate is connected even when not registered; a callback for an unregistered
    // pointer then finds no dictionary entry and is skipped.
    NativeScanner.ScanProgressListenerProxyDirectorConnect(swigCPtr, swigDelegateIScanProgressListenerProxy_0);
  }

  private void Release() {
    lock (swigDelegateIScanProgressListenerProxyToGch) {
      swigDelegateIScanProgressListenerProxyToGch.Remove(swigCPtr.Handle);
    }
  }

  bool SwigDerivedClassHasMethod(string methodName, Type[] methodTypes)
  {
    // Includes inherited and non-public instance methods, so an override appears with its subclass
    // as declaring type.
    MethodInfo[] methods = this.GetType().GetMethods(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic);
    MethodInfo foundMethod = null;

    for (int i = 0; i < methods.Length; ++i) {
      if (methods[i].Name == methodName) {
        // Found a matching name.
        // Check to see if the parameters match.
        ParameterInfo[] info = methods[i].GetParameters();
        if (info != null && info.Length == methodTypes.Length) {
          bool match = true;
          for (int j = 0; j < info.Length; ++j) {
            if (info[j].ParameterType != methodTypes[j])
              match = false;
          }
          // We found a match.
          if (match) {
            foundMethod = methods[i];
            break;
          }
        }
      }
    }

    // Example: for a subclass overriding onScanProgress(ScanProgressUpdateProxy), the match is
    // declared by the subclass and this returns true; for a plain IScanProgressListenerProxy the
    // match is declared by the base type, which IsSubclassOf rejects.
    return ( foundMethod != null && foundMethod.DeclaringType.IsSubclassOf(typeof(IScanProgressListenerProxy)));
  }

  private static void SwigDirectorIScanProgressListenerProxy_onScanProgress(IntPtr intPtr, IntPtr scanProgressUpdate) {
    GCHandle swigSelfGch = default(GCHandle);
    lock (swigDelegateIScanProgressListenerProxyToGch) {
      if (!swigDelegateIScanProgressListenerProxyToGch.TryGetValue(intPtr, out swigSelfGch)) return;
    }
    ((IScanProgressListenerProxy)swigSelfGch.Target)?.onScanProgress(new ScanProgressUpdateProxy(scanProgressUpdate, false));
  }
  /// <summary>
  /// Kept in a static field so the delegate handed to native code stays reachable.
  /// </summary>
  private static NativeScanProgressCallback swigDelegateIScanProgressListenerProxy_0 = new NativeScanProgressCallback(SwigDirectorIScanProgressListenerProxy_onScanProgress);
  private static Type[] onScanProgress_methodTypes = new Type[] { typeof(ScanProgressUpdateProxy) };
  /// <summary>
  /// Shared by all instances and native callback threads, so every access locks on the dictionary
  /// itself.
  /// </summary>
  private static Dictionary<System.IntPtr, GCHandle> swigDelegateIScanProgressListenerProxyToGch = new Dictionary<System.IntPtr, GCHandle>();
}

}
