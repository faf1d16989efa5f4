/*
 * Reads a native scan estimate: the predicted time and the counts of predicted, scanned and
 * remaining points. Each getter asks native code on every call and rethrows any pending native
 * exception before returning.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;
using Metadata;

public class IScanEstimateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native estimate.
  /// </summary>
  internal IScanEstimateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IScanEstimateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IScanEstimateProxy() {
    Dispose();
  }

  /// <summary>
  /// estimateScan creates these wrappers as owners, so disposing one deletes the native estimate. A
  /// wrapper made with cMemoryOwn false only zeroes its pointer.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeScanner.DeleteScanEstimateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(System.Object obj) {
    return (obj is IScanEstimateProxy) && ((IScanEstimateProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The time estimate is wrapped without ownership, so disposing the returned wrapper does not
  /// delete the native object.
  /// </summary>
  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy getTimeEstimate() {
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy(NativeScanner.ScanEstimateProxyGetTimeEstimate(swigCPtr), false);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Not cached: each call queries native code again.
  /// </summary>
  public virtual int getPointsNumberRemaining() {
    int ret = NativeScanner.ScanEstimateProxyGetPointsNumberRemaining(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual int getPointsNumberScanned() {
    int ret = NativeScanner.ScanEstimateProxyGetPointsNumberScanned(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual int getPointsNumberPredicted() {
    int ret = NativeScanner.ScanEstimateProxyGetPointsNumberPredicted(swigCPtr);
    if (NativeScanner.PendingExceptionState.HasPendingException) throw NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
