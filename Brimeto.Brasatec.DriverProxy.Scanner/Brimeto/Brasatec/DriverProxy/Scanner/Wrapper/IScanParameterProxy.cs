/*
 * Wraps a native scan-parameter set that holds the current resolution, frame, point format and
 * scan file path. It also lists the resolution, frame and point-format types, creates resolutions
 * and frames, and produces a scan estimate. Each accessor forwards the native pointer and then
 * rethrows any exception the native side left pending. Resolution and frame objects come back as
 * non-owning wrappers, or null for a zero pointer. estimateScan owns its result, and the three
 * list methods construct their vectors with true.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;
using Metadata;

public class IScanParameterProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native parameter set; a non-owned wrapper only
  /// zeroes its pointer.
  /// </summary>
  internal IScanParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IScanParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanParameterProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears the ownership flag before deleting, so a repeat call or the finalizer cannot delete
  /// twice.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality and hash both come from the native address, so two wrappers of one native object
  /// match.
  /// </summary>
  public override bool Equals(System.Object obj) {
    return (obj is IScanParameterProxy) && ((IScanParameterProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Returns null when native code returns a zero pointer. The wrapper does not own the resolution,
  /// so disposing it leaves the native object alone. It is built before the exception check, so on
  /// a pending exception it is simply dropped.
  /// </summary>
  public virtual IScanResolutionProxy getResolution() {
    IntPtr cPtr = NativeScanner.ScanParameterProxyGetResolution(swigCPtr);
    IScanResolutionProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanResolutionProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setResolution(IScanResolutionProxy resolution) {
    NativeScanner.ScanParameterProxySetResolution(swigCPtr, IScanResolutionProxy.GetHandle(resolution));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy getFrame() {
    IntPtr cPtr = NativeScanner.ScanParameterProxyGetFrame(swigCPtr);
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setFrame(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy frame) {
    NativeScanner.ScanParameterProxySetFrame(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy.getCPtr(frame));
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  /// <summary>
  /// The native int is cast to the enum without range checking, so a value no member names still
  /// comes back as a PointFormatTypeProxy.
  /// </summary>
  public virtual PointFormatTypeProxy getPointFormatType() {
    int ret = NativeScanner.ScanParameterProxyGetPointFormatType(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return (PointFormatTypeProxy)ret;
  }

  /// <summary>
  /// The enum goes to native code as its underlying int.
  /// </summary>
  public virtual void setPointFormatType(PointFormatTypeProxy pointFormatType) {
    NativeScanner.ScanParameterProxySetPointFormatType(swigCPtr, (int)pointFormatType);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual string getScanFilePath() {
    string ret = NativeScanner.ScanParameterProxyGetScanFilePath(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setScanFilePath(string scanFilePath) {
    NativeScanner.ScanParameterProxySetScanFilePath(swigCPtr, scanFilePath);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
  }

  /// <summary>
  /// Each call builds a new vector, constructed with true, unlike the false passed for resolution
  /// and frame wrappers.
  /// </summary>
  public virtual ResolutionTypeVector listAllScanResolutionTypes() {
    ResolutionTypeVector ret = new ResolutionTypeVector(NativeScanner.ScanParameterProxyListAllScanResolutionTypes(swigCPtr), true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The resolution type goes over as an int, and a zero result becomes null. The returned wrapper
  /// does not own the native resolution, and setResolution is a separate call.
  /// </summary>
  public virtual IScanResolutionProxy createScanResolution(ResolutionTypeProxy resolutionType) {
    IntPtr cPtr = NativeScanner.ScanParameterProxyCreateScanResolution(swigCPtr, (int)resolutionType);
    IScanResolutionProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanResolutionProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual FrameTypeVectorScanner listAllFrameTypes() {
    FrameTypeVectorScanner ret = new FrameTypeVectorScanner(NativeScanner.ScanParameterProxyListAllFrameTypes(swigCPtr), true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Works like createScanResolution, for frames: the frame type is sent as an int, and the result
  /// is wrapped without ownership, or null for zero.
  /// </summary>
  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy createScanFrame(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FrameTypeProxy scanFrameType) {
    IntPtr cPtr = NativeScanner.ScanParameterProxyCreateScanFrame(swigCPtr, (int)scanFrameType);
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual PointFormatTypeVector listAllPointFormatTypes() {
    PointFormatTypeVector ret = new PointFormatTypeVector(NativeScanner.ScanParameterProxyListAllPointFormatTypes(swigCPtr), true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The only method here that wraps its result as owning, so disposing the estimate, or its
  /// finalizer, deletes the native estimate. If an exception is pending, the owned wrapper is
  /// dropped unreturned, and its finalizer later deletes the native object.
  /// </summary>
  public virtual IScanEstimateProxy estimateScan() {
    IntPtr cPtr = NativeScanner.ScanParameterProxyEstimateScan(swigCPtr);
    IScanEstimateProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanEstimateProxy(cPtr, true);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Default resolution and frame come back like getResolution and getFrame: as non-owning
  /// wrappers, or null for a zero pointer.
  /// </summary>
  public virtual IScanResolutionProxy getDefaultResolution() {
    IntPtr cPtr = NativeScanner.ScanParameterProxyGetDefaultResolution(swigCPtr);
    IScanResolutionProxy ret = (cPtr == IntPtr.Zero) ? null : new IScanResolutionProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy getDefaultFrame() {
    IntPtr cPtr = NativeScanner.ScanParameterProxyGetDefaultFrame(swigCPtr);
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.IFrameProxy(cPtr, false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
