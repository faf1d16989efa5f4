/*
 * Wraps a native calibration object so managed callers can read the active calibration type, check
 * or list supported calibrations, fetch one calibration container, and register listeners for
 * changes of the active calibration. Enum arguments and results cross the native boundary as int.
 * Each call rethrows a pending native exception before it returns. getBrasatecCalibration obtains
 * the wrapper from a generic IBrasatecInterfaceProxy without taking ownership.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IBrasatecCalibrationProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the upcast pointer and this class keeps the original; only an owning instance
  /// deletes the native object in Dispose.
  /// </summary>
  public IBrasatecCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecCalibrationProxy() {
    Dispose();
  }

  /// <summary>
  /// Under the lock, an owned native object is deleted once; the zeroed handle makes a repeated
  /// call skip deletion, and then the base frees its own pointer.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
    bool equal = false;
    if (obj is IBrasatecCalibrationProxy) {
      IBrasatecCalibrationProxy p = (IBrasatecCalibrationProxy)obj;
      equal = (p != null) && (swigCPtr.Handle == p.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // The hash comes from the native address, which matches Equals comparing handles rather than
    // managed references.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual CalibrationTypeProxy getActiveCalibrationType() {
    int ret = BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_getActiveCalibrationType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The native int is cast straight to the enum, so a value with no named member comes back
    // unchanged.
    return (CalibrationTypeProxy)ret;
  }

  public virtual bool hasCalibration(CalibrationTypeProxy calibrationType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_hasCalibration(swigCPtr, (int)calibrationType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual CalibrationContainerVector listSupportedCalibrations() {
    // The vector wrapper is created with ownership set, whereas getCalibration creates its
    // container wrapper without ownership.
    CalibrationContainerVector ret = new CalibrationContainerVector(BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_listSupportedCalibrations(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ICalibrationContainerProxy getCalibration(CalibrationTypeProxy calibrationType) {
    ICalibrationContainerProxy ret = new ICalibrationContainerProxy(BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_getCalibration(swigCPtr, (int)calibrationType), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void addActiveCalibrationChangeListener(IActiveCalibrationChangedListenerProxy listener) {
    // The listener's native handle is passed; a null listener becomes a zero handle through
    // getCPtr.
    BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_addActiveCalibrationChangeListener(swigCPtr, IActiveCalibrationChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeActiveCalibrationChangeListener(IActiveCalibrationChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_removeActiveCalibrationChangeListener(swigCPtr, IActiveCalibrationChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public static IBrasatecCalibrationProxy getBrasatecCalibration(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecCalibrationProxy_getBrasatecCalibration(IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer yields null when the object offers no calibration interface; the result does
    // not own the native object.
    IBrasatecCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecCalibrationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}
}
