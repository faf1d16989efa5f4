/*
 * Wraps a native scanner object so C# code can register data, progress and state listeners, read
 * the scanning state, create scan parameters and start, stop, suspend or resume a scan. Every
 * instance method passes the stored native pointer to a NativeScanner entry point, then checks
 * NativeScanner.PendingExceptionState and throws any error recorded during that call. Whether a
 * wrapper owns its native object is fixed when it is built: createScanParameter hands out owning
 * wrappers, while getBrasatecScanner returns a non-owning one. Dispose, called directly or from
 * the finalizer, deletes the native scanner only when owned and then chains to the base wrapper.
 */
using System;
using System.Runtime.InteropServices;
using Metadata;

namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

public class IBrasatecScannerProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Native scanner address; it is reset to zero on Dispose, after which later calls pass a zero
  /// handle to NativeScanner.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer as converted by BrasatecScannerProxyUpcast, while this class
  /// keeps the original for scanner calls; cMemoryOwn goes to the base, whose swigCMemOwn flag
  /// Dispose reads here.
  /// </summary>
  internal IBrasatecScannerProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeScanner.BrasatecScannerProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IBrasatecScannerProxy obj) {
    // A null wrapper maps to a zero handle, so native calls can be given "no object".
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecScannerProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clearing the flag before the native delete, and zeroing the handle below, makes a
          // second Dispose (for example the finalizer after an explicit call) skip the delete.
          swigCMemOwn = false;
          NativeScanner.DeleteBrasatecScannerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Suppressing finalization here means an explicit Dispose also stops the later finalizer
      // call.
      GC.SuppressFinalize(this);
      // The base wrapper is disposed on every call, after this class's pointer has been cleared.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    IBrasatecScannerProxy p = obj as IBrasatecScannerProxy;
    if (p == null) return false;
    // Two wrappers are equal when they hold the same native address, whatever their ownership; two
    // disposed wrappers compare equal because both hold zero.
    return p.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // In an unchecked context the cast keeps the low 32 bits, so a handle of 0x100000010 hashes to
    // 16; equal handles always hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addScanDataListener(IScanDataListenerProxy listener) {
    NativeScanner.BrasatecScannerProxyAddScanDataListener(swigCPtr, IScanDataListenerProxy.GetCPtr(listener));
    // Errors from the native call are picked up from PendingExceptionState after it returns and
    // thrown here; each method below follows the same pattern.
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void removeScanDataListener(IScanDataListenerProxy listener) {
    NativeScanner.BrasatecScannerProxyRemoveScanDataListener(swigCPtr, IScanDataListenerProxy.GetCPtr(listener));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void addScanProgressListener(IScanProgressListenerProxy listener) {
    // A null listener is passed as a zero handle through GetHandle.
    NativeScanner.BrasatecScannerProxyAddScanProgressListener(swigCPtr, IScanProgressListenerProxy.GetHandle(listener));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void removeScanProgressListener(IScanProgressListenerProxy listener) {
    NativeScanner.BrasatecScannerProxyRemoveScanProgressListener(swigCPtr, IScanProgressListenerProxy.GetHandle(listener));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void addScanStateListener(IScanStateListenerProxy listener) {
    NativeScanner.BrasatecScannerProxyAddScanStateListener(swigCPtr, IScanStateListenerProxy.GetHandle(listener));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void removeScanStateListener(IScanStateListenerProxy listener) {
    NativeScanner.BrasatecScannerProxyRemoveScanStateListener(swigCPtr, IScanStateListenerProxy.GetHandle(listener));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual ScanStateProxy getScanningState() {
    ScanStateProxy ret = (ScanStateProxy)NativeScanner.BrasatecScannerProxyGetScanningState(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void startScan(IScanParameterProxy scanParameter) {
    NativeScanner.BrasatecScannerProxyStartScan(swigCPtr, IScanParameterProxy.GetCPtr(scanParameter));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void stopScan() {
    NativeScanner.BrasatecScannerProxyStopScan(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void suspendScan() {
    NativeScanner.BrasatecScannerProxySuspendScan(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual void resumeScan() {
    NativeScanner.BrasatecScannerProxyResumeScan(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual IScanParameterProxy createScanParameter() {
    IntPtr cPtr = NativeScanner.BrasatecScannerProxyCreateScanParameter(swigCPtr);
    // A zero pointer gives null; otherwise the new wrapper owns the native parameter object, so
    // disposing it or its finalizer deletes that object.
    IScanParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanParameterProxy(cPtr, true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Turns a generic interface wrapper into a scanner wrapper by asking the native side for the
  /// scanner behind iObj's pointer.
  /// </summary>
  public static IBrasatecScannerProxy getBrasatecScanner(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeScanner.BrasatecScannerProxyGetBrasatecScanner(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // The wrapper is built with ownership false, so disposing it leaves the native scanner alive;
    // a zero pointer from the lookup gives null.
    IBrasatecScannerProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecScannerProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
