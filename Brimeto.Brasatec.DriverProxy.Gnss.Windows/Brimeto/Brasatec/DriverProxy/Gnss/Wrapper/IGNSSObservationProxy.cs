namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class IGNSSObservationProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IGNSSObservationProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IGNSSObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IGNSSObservationProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(IGNSSObservationProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(IGNSSObservationProxy obj) {
    return getCPtr(obj);
  }

  ~IGNSSObservationProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IGNSSObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual GNSSObservationTypeProxy getObservationType() {
    GNSSObservationTypeProxy ret = (GNSSObservationTypeProxy)global::App.Gnss.NativeBindings.IGNSSObservationProxy_getObservationType(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICoordinateObservationProxy getCoordinateObservation(IGNSSObservationProxy p0) {
    ICoordinateObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getCoordinateObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICorrectionAgeObservationProxy getCorrectionAgeObservation(IGNSSObservationProxy p0) {
    ICorrectionAgeObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getCorrectionAgeObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IDilutionOfPrecisionObservationProxy getDilutionOfPrecisionObservation(IGNSSObservationProxy p0) {
    IDilutionOfPrecisionObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getDilutionOfPrecisionObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IEpochObservationProxy getEpochObservation(IGNSSObservationProxy p0) {
    IEpochObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getEpochObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IExtendedDilutionOfPrecisionObservationProxy getExtendedDilutionOfPrecisionObservation(IGNSSObservationProxy p0) {
    IExtendedDilutionOfPrecisionObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getExtendedDilutionOfPrecisionObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IGeoidUndulationObservationProxy getGeoidUndulationObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getGeoidUndulationObservation(IGNSSObservationProxy.getCPtr(p0));
    IGeoidUndulationObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGeoidUndulationObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IGNSSTiltObservationProxy getGNSSTiltObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getGNSSTiltObservation(IGNSSObservationProxy.getCPtr(p0));
    IGNSSTiltObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGNSSTiltObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IGPSTimeObservationProxy getGPSTimeObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getGPSTimeObservation(IGNSSObservationProxy.getCPtr(p0));
    IGPSTimeObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGPSTimeObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IGroundCoordinateObservationProxy getGroundCoordinateObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getGroundCoordinateObservation(IGNSSObservationProxy.getCPtr(p0));
    IGroundCoordinateObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGroundCoordinateObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IGroundPrecisionObservationProxy getGroundPrecisionObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getGroundPrecisionObservation(IGNSSObservationProxy.getCPtr(p0));
    IGroundPrecisionObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IGroundPrecisionObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IIMUAlignmentStatusObservationProxy getIMUAlignmentStatusObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getIMUAlignmentStatusObservation(IGNSSObservationProxy.getCPtr(p0));
    IIMUAlignmentStatusObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IIMUAlignmentStatusObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMagneticDisturbanceObservationProxy getMagneticDisturbanceObservation(IGNSSObservationProxy p0) {
    IMagneticDisturbanceObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getMagneticDisturbanceObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMotionStateObservationProxy getMotionStateObservation(IGNSSObservationProxy p0) {
    IMotionStateObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getMotionStateObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IPositionSigmaObservationProxy getPositionSigmaObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getPositionSigmaObservation(IGNSSObservationProxy.getCPtr(p0));
    IPositionSigmaObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IPositionSigmaObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IPrecisionObservationProxy getPrecisionObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getPrecisionObservation(IGNSSObservationProxy.getCPtr(p0));
    IPrecisionObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IPrecisionObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRatioAtInitializationObservationProxy getRatioAtInitializationObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRatioAtInitializationObservation(IGNSSObservationProxy.getCPtr(p0));
    IRatioAtInitializationObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRatioAtInitializationObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IReferenceSystemObservationProxy getReferenceSystemObservation(IGNSSObservationProxy p0) {
    IReferenceSystemObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getReferenceSystemObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRMSObservationProxy getRMSObservation(IGNSSObservationProxy p0) {
    IRMSObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRMSObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRTKProgressObservationProxy getRTKProgressObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRTKProgressObservation(IGNSSObservationProxy.getCPtr(p0));
    IRTKProgressObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKProgressObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRTKStatusObservationProxy getRTKStatusObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRTKStatusObservation(IGNSSObservationProxy.getCPtr(p0));
    IRTKStatusObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTKStatusObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRTXPositionTypeObservationProxy getRTXPositionTypeObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRTXPositionTypeObservation(IGNSSObservationProxy.getCPtr(p0));
    IRTXPositionTypeObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTXPositionTypeObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRTXVelocityObservationProxy getRTXVelocityObservation(IGNSSObservationProxy p0) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getRTXVelocityObservation(IGNSSObservationProxy.getCPtr(p0));
    IRTXVelocityObservationProxy ret = (cPtr == IntPtr.Zero) ? null : new IRTXVelocityObservationProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ISatellitesObservationProxy getSatellitesObservation(IGNSSObservationProxy p0) {
    ISatellitesObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getSatellitesObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ISolutionTypeObservationProxy getSolutionTypeObservation(IGNSSObservationProxy p0) {
    ISolutionTypeObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getSolutionTypeObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ITiltPrecisionObservationProxy getTiltPrecisionObservation(IGNSSObservationProxy p0) {
    ITiltPrecisionObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getTiltPrecisionObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IVCVObservationProxy getVCVObservation(IGNSSObservationProxy p0) {
    IVCVObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getVCVObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IVelocityObservationProxy getVelocityObservation(IGNSSObservationProxy p0) {
    IVelocityObservationProxy ret = global::App.Gnss.NativeBindings.IGNSSObservationProxy_getVelocityObservation(IGNSSObservationProxy.getCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
