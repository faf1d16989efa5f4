/*
 * Wraps a native scan-resolution object. getResolutionType reads its kind as a
 * ResolutionTypeProxy, and clone makes an owned native copy. The static getters return typed views
 * taken from a given resolution. After each native call, a pending native exception is rethrown in
 * managed code.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {
using System;
using System.Runtime.InteropServices;
using Metadata;

public class IScanResolutionProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object on Dispose; set through the internal
  /// constructor.
  /// </summary>
  protected bool swigCMemOwn;

  internal IScanResolutionProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IScanResolutionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanResolutionProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears ownership and zeroes the handle, so a second call or the finalizer does nothing
  /// further.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanResolutionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (ReferenceEquals(this, obj))
      return true;
    IScanResolutionProxy other = obj as IScanResolutionProxy;
    if (other == null)
      return false;
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual ResolutionTypeProxy getResolutionType() {
    // The native result is cast straight to the enum with no range check.
    ResolutionTypeProxy ret = (ResolutionTypeProxy)NativeScanner.ScanResolutionProxyGetResolutionType(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual IScanResolutionProxy clone() {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyClone(swigCPtr);
    // The copy is wrapped as owning, so disposing it deletes the native copy; it is built before
    // the exception check, so if an exception is thrown it is left for the finalizer to delete.
    IScanResolutionProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanResolutionProxy(cPtr, true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// A null iObj reaches native code as a zero handle. A zero result becomes null; any other result
  /// is wrapped non-owning, so disposing the returned view never deletes the native object.
  /// </summary>
  public static IResolutionAngularProxy getResolutionAngular(IScanResolutionProxy iObj) {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyGetResolutionAngular(IScanResolutionProxy.GetHandle(iObj));
    IResolutionAngularProxy ret = (cPtr == IntPtr.Zero) ? null : new IResolutionAngularProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same pattern as getResolutionAngular: a zero pointer gives null, otherwise a non-owning view.
  /// </summary>
  public static IResolutionPresetProxy getResolutionPreset(IScanResolutionProxy iObj) {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyGetResolutionPreset(IScanResolutionProxy.GetHandle(iObj));
    IResolutionPresetProxy ret = (cPtr == IntPtr.Zero) ? null : new IResolutionPresetProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public static IResolutionSpatialProxy getResolutionSpatial(IScanResolutionProxy iObj) {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyGetResolutionSpatial(IScanResolutionProxy.GetHandle(iObj));
    IResolutionSpatialProxy ret = (cPtr == IntPtr.Zero) ? null : new IResolutionSpatialProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public static IResolutionTimeBasedProxy getResolutionTimeBased(IScanResolutionProxy iObj) {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyGetResolutionTimeBased(IScanResolutionProxy.GetHandle(iObj));
    IResolutionTimeBasedProxy ret = (cPtr == IntPtr.Zero) ? null : new IResolutionTimeBasedProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Like the other getters, returns null for a zero native result, which callers need to check
  /// before use.
  /// </summary>
  public static IResolutionSpeedProxy getResolutionSpeed(IScanResolutionProxy iObj) {
    IntPtr cPtr = NativeScanner.ScanResolutionProxyGetResolutionSpeed(IScanResolutionProxy.GetHandle(iObj));
    IResolutionSpeedProxy ret = (cPtr == IntPtr.Zero) ? null : new IResolutionSpeedProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
