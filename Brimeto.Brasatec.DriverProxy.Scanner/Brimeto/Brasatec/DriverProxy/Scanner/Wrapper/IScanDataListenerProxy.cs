/*
 * Wraps a native scan-data listener so managed code can receive its update callbacks. The public
 * constructor creates and owns a native listener. SwigInit then connects one shared static
 * callback to it and, when a subclass declares onScanDataUpdate, records a weak handle to the
 * wrapper in a static table keyed by the native address. When native code fires,
 * SwigDirectorOnScanDataUpdate looks up that table and calls the override. Dispose deletes the
 * owned native object and removes its table entry.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Metadata;

public class IScanDataListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
  private GCHandle swigDelegateIScanDataListenerProxy;

  /// <summary>
  /// Wraps an existing native pointer, and cMemoryOwn decides whether Dispose deletes it. Wrappers
  /// made here skip SwigInit, so no callbacks are routed to them.
  /// </summary>
  internal IScanDataListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IScanDataListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanDataListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only when owned, clearing the flag first so a second call or the
  /// finalizer does not delete it again. The pointer is then zeroed, so later calls pass a null
  /// pointer.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanDataListenerProxy(swigCPtr);
          // Runs before the pointer is zeroed, because the table entry is keyed by the current
          // address.
          swigDirectorDisconnect();
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Identity is the native address, so two wrappers of one native listener are equal, and so are
  /// any two disposed wrappers, whose addresses are both zero.
  /// </summary>
  public override bool Equals(System.Object obj) {
    return (obj is IScanDataListenerProxy) && ((IScanDataListenerProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onScanDataUpdate(ScanDataUpdateProxy scanDataUpdate) {
    NativeScanner.ScanDataListenerProxyOnScanDataUpdate(swigCPtr, ScanDataUpdateProxy.GetCPtr(scanDataUpdate));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public IScanDataListenerProxy() : this(NativeScanner.NewScanDataListenerProxy(), true) {
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    SwigInit();
  }

  public delegate void ScanDataUpdateDelegate(IntPtr intPtr, IntPtr scanDataUpdate);

  private void SwigInit() {
    swigDelegateIScanDataListenerProxy = GCHandle.Alloc(this, GCHandleType.Weak);
    if (swigDerivedClassHasMethod("onScanDataUpdate", swigMethodTypes0)) {
      lock(swigDelegateTable) {
        swigDelegateTable.Add(swigCPtr.Handle, swigDelegateIScanDataListenerProxy);
      }
    }
    // Connected whether or not an override exists; without one, native callbacks stop at the table
    // lookup.
    NativeScanner.ScanDataListenerProxyDirectorConnect(swigCPtr, swigDelegateIScanDataListenerProxy_0);
  }

  private void swigDirectorDisconnect() {
    lock(swigDelegateTable) {
      swigDelegateTable.Remove(swigCPtr.Handle);
    }
  }

  private bool swigDerivedClassHasMethod(string methodName, Type[] methodTypes) {
    System.Reflection.MethodInfo[] methodArray = GetType().GetMethods(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic);
    System.Reflection.MethodInfo resultMethod = null;
    foreach (System.Reflection.MethodInfo mi in methodArray) {
      if (mi.Name.Equals(methodName)) {
        System.Reflection.ParameterInfo[] pi = mi.GetParameters();
        if (pi != null && pi.Length == methodTypes.Length) {
          bool mi_match = true;
          for (int i = 0; i < pi.Length; i++) {
            if (pi[i].ParameterType != methodTypes[i]) {
              mi_match = false;
              break;
            }
          }
          if (mi_match) {
            resultMethod = mi;
            break;
          }
        }
      }
    }
    // Only a method declared on a subclass counts, which rules out unrelated methods with the same
    // name and signature.
    return resultMethod != null && resultMethod.DeclaringType.IsSubclassOf(typeof(IScanDataListenerProxy));
  }

  private static Type[] swigMethodTypes0 = new Type[] { typeof(ScanDataUpdateProxy) };
  /// <summary>
  /// Shared by every instance and keyed by native address; each access locks the dictionary itself.
  /// </summary>
  private static Dictionary<System.IntPtr, System.Runtime.InteropServices.GCHandle> swigDelegateTable = new Dictionary<System.IntPtr, System.Runtime.InteropServices.GCHandle>();

  /// <summary>
  /// Native code calls this with the listener's address and the update's address. The update is
  /// wrapped without ownership, so disposing it does not delete the native update. The weak
  /// handle's target is null once the wrapper has been collected, and then nothing is called.
  /// </summary>
  private static void SwigDirectorOnScanDataUpdate(IntPtr intPtr, IntPtr scanDataUpdate) {
    System.Runtime.InteropServices.GCHandle gchandle;
    lock (swigDelegateTable) {
      // A pointer without an entry, for example after disconnect, is skipped.
      if (!swigDelegateTable.TryGetValue(intPtr, out gchandle)) return;
    }
    ((IScanDataListenerProxy)gchandle.Target)?.onScanDataUpdate(new ScanDataUpdateProxy(scanDataUpdate, false));
  }

  /// <summary>
  /// Held in a static field so the delegate stays reachable for as long as native code may call it.
  /// </summary>
  private static ScanDataUpdateDelegate swigDelegateIScanDataListenerProxy_0 = new ScanDataUpdateDelegate(SwigDirectorOnScanDataUpdate);
}

}
