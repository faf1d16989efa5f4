/*
 * Wraps a native log-info object behind a managed handle and exposes its queries. Each instance
 * method passes the stored handle to a NativeBindings entry point, then checks
 * NativeBindings.PendingException and rethrows any error the native call recorded before the
 * result is used. The static getters accept any ILogInfoProxy, including null, and wrap the
 * pointer the native side returns in a more specific proxy, or return null for a zero pointer.
 * Ownership, fixed at construction, decides whether Dispose or the finalizer deletes the native
 * object, and derived wrappers share that flag.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogInfoProxy : IDisposable {
  /// <summary>
  /// Native pointer for this object, zeroed after Dispose; a HandleRef keeps this wrapper reachable
  /// until any native call that receives it returns.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object. It is protected so a derived class can
  /// clear it after deleting through its own pointer, which stops the base Dispose from deleting
  /// the same object a second time.
  /// </summary>
  protected bool swigCMemOwn;
  
  /// <summary>
  /// Pass cMemoryOwn true only for native objects this wrapper is responsible for, such as the
  /// result of clone. The static getters pass false.
  /// </summary>
  internal ILogInfoProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  /// <summary>
  /// A null wrapper becomes a zero handle, so native calls receive a null pointer instead of this
  /// method throwing.
  /// </summary>
  internal static HandleRef GetCPtr(ILogInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Covers wrappers that were never disposed by running the same cleanup as an explicit Dispose.
  /// </summary>
  ~ILogInfoProxy() {
      Dispose();
  }

  /// <summary>
  /// Can be called repeatedly. The first call deletes the native object (only if owned) and zeroes
  /// the handle. Later calls see a zero handle and only repeat SuppressFinalize.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete so that no later path deletes again.
          swigCMemOwn = false;
          NativeBindings.delete_ILogInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Once cleanup has run explicitly, the finalizer has nothing left to do, so it is skipped.
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Identity is the native address, so two separate wrapper instances around the same native
  /// object, such as two results of one getter, compare equal. Two disposed wrappers also compare
  /// equal, because both handles are zero.
  /// </summary>
  public override bool Equals(object obj) {
    return obj is ILogInfoProxy && swigCPtr.Handle.ToInt64() == ((ILogInfoProxy)obj).swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Built from the same address that Equals compares, so wrappers that are equal also hash alike.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// The native int is cast straight to the enum. A number the enum does not define still converts
  /// without error, so callers should handle unknown values.
  /// </summary>
  public virtual LoggingInfoTypeProxy getLoggingInfoType() {
    int ret = NativeBindings.ILogInfoProxy_getLoggingInfoType(swigCPtr);
    // Native errors do not propagate by themselves. They are parked in PendingException and must
    // be taken and thrown right after the call, or they would leak into the next check.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (LoggingInfoTypeProxy)ret;
  }

  /// <summary>
  /// The new wrapper owns its native object (ownership true). It must be disposed, or left to its
  /// finalizer, independently of this instance.
  /// </summary>
  public virtual ILogInfoProxy clone() {
    ILogInfoProxy ret = new ILogInfoProxy(NativeBindings.ILogInfoProxy_clone(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Every static getter below follows this pattern. A null iObj reaches native code as a zero
  /// pointer. A zero result yields null. A non-zero result is wrapped without ownership, so
  /// disposing it only clears its handle and never deletes the native object.
  /// </summary>
  public static IAvailableMemoryProxy getAvailableMemory(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getAvailableMemory(ILogInfoProxy.GetCPtr(iObj));
    // The wrapper is created before the pending-error check. If the check throws, the wrapper is
    // simply dropped, and because it does not own its pointer, nothing is deleted.
    IAvailableMemoryProxy ret = (cPtr == IntPtr.Zero) ? null : new IAvailableMemoryProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogFileInfoProxy getLogFileInfo(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogFileInfo(ILogInfoProxy.GetCPtr(iObj));
    ILogFileInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogFileInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogSessionStateProxy getLogSessionState(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogSessionState(ILogInfoProxy.GetCPtr(iObj));
    ILogSessionStateProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogSessionStateProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogStartTimeProxy getLogStartTime(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogStartTime(ILogInfoProxy.GetCPtr(iObj));
    ILogStartTimeProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogStartTimeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogStateProxy getLogState(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogState(ILogInfoProxy.GetCPtr(iObj));
    ILogStateProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogStateProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogSurveyModeProxy getLogSurveyMode(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogSurveyMode(ILogInfoProxy.GetCPtr(iObj));
    ILogSurveyModeProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogSurveyModeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogSurveyMotionStateProxy getLogSurveyMotionState(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogSurveyMotionState(ILogInfoProxy.GetCPtr(iObj));
    ILogSurveyMotionStateProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogSurveyMotionStateProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogSurveyTypeProxy getLogSurveyType(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogSurveyType(ILogInfoProxy.GetCPtr(iObj));
    ILogSurveyTypeProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogSurveyTypeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogTimeProxy getLogTime(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogTime(ILogInfoProxy.GetCPtr(iObj));
    ILogTimeProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogTimeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogTimeFastStaticProxy getLogTimeFastStatic(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogTimeFastStatic(ILogInfoProxy.GetCPtr(iObj));
    ILogTimeFastStaticProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogTimeFastStaticProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogTimeToGoProxy getLogTimeToGo(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogTimeToGo(ILogInfoProxy.GetCPtr(iObj));
    ILogTimeToGoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogTimeToGoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogAntennaHeightProxy getLogAntennaHeight(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogAntennaHeight(ILogInfoProxy.GetCPtr(iObj));
    ILogAntennaHeightProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogAntennaHeightProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogPointNameProxy getLogPointName(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogPointName(ILogInfoProxy.GetCPtr(iObj));
    ILogPointNameProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogPointNameProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogElevationMaskProxy getLogElevationMask(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogElevationMask(ILogInfoProxy.GetCPtr(iObj));
    ILogElevationMaskProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogElevationMaskProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogSessionNameProxy getLogSessionName(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogSessionName(ILogInfoProxy.GetCPtr(iObj));
    ILogSessionNameProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogSessionNameProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The result type derives from ILogInfoProxy, so it can be passed back into these same static
  /// getters.
  /// </summary>
  public static ILogIntervalProxy getLogInterval(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogInterval(ILogInfoProxy.GetCPtr(iObj));
    ILogIntervalProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogIntervalProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogAntennaProxy getLogAntenna(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogAntenna(ILogInfoProxy.GetCPtr(iObj));
    ILogAntennaProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogAntennaProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogStaticEpochsProxy getLogStaticEpochs(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogStaticEpochs(ILogInfoProxy.GetCPtr(iObj));
    ILogStaticEpochsProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogStaticEpochsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILogPostProcessingAssessmentProxy getLogPostProcessingAssessment(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogPostProcessingAssessment(ILogInfoProxy.GetCPtr(iObj));
    ILogPostProcessingAssessmentProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogPostProcessingAssessmentProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Like every getter above, a null return gives no reason; callers must null-check before use.
  /// </summary>
  public static ILogAchievedBaselineLengthProxy getLogAchievedBaselineLength(ILogInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.ILogInfoProxy_getLogAchievedBaselineLength(ILogInfoProxy.GetCPtr(iObj));
    ILogAchievedBaselineLengthProxy ret = (cPtr == IntPtr.Zero) ? null : new ILogAchievedBaselineLengthProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
