/*
 * Wraps one native coordinate engine created in one of two ways: from three file paths, or from
 * source and target frame definitions, a plate value and the same paths. Each call passes this
 * proxy's handle, plus the handles of any proxy arguments, to the PINVOKE layer. Pointer results
 * come back wrapped in new proxies built with the ownership flag set. Lookup methods convert
 * between frame names, system ids, EPSG ids, ISO ids and reference epochs. The setters change the
 * engine's frames or geoid for the calls that follow.
 */
namespace TDDMivimextion.Wrapper {
using System;
using System.Runtime.InteropServices;

/// <summary>
/// Owns one native mivimextion object through a raw pointer. Every member forwards to the native
/// library, then rethrows any exception the native side recorded during that call.
/// </summary>
public class CoordinateMivimextionProxy : IDisposable {
  /// <summary>
  /// The HandleRef pairs the native pointer with this proxy, so the garbage collector keeps the
  /// proxy alive while a P/Invoke call that received the handle is still running.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, this proxy must delete the native object. It is cleared before the delete so that a
  /// second Dispose cannot delete the object twice.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// The pointer is not checked here. A zero pointer gives a proxy whose Dispose does nothing.
  /// </summary>
  public CoordinateMivimextionProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, so a null argument reaches native code as a null pointer
  /// instead of throwing a NullReferenceException here.
  /// </summary>
  public static HandleRef getCPtr(CoordinateMivimextionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// This runs only for proxies that were never disposed, because Dispose suppresses finalization.
  /// </summary>
  ~CoordinateMivimextionProxy() {
    Dispose();
  }

  /// <summary>
  /// Calling this more than once is harmless: after the first call the handle is zero, so later
  /// calls only suppress finalization again. A proxy without ownership just forgets the pointer and
  /// never calls the native delete.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          TDDMivimextionPINVOKE.delete_CoordinateMivimextionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality compares native addresses, not .NET references. Two proxies that wrap the same
  /// pointer are equal, and so are two disposed proxies, because both hold zero.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is CoordinateMivimextionProxy) {
      equal = (((CoordinateMivimextionProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  /// <summary>
  /// Only the low 32 bits of the address are kept. For example, address 0x1_0000_0010 hashes to 16.
  /// Equal handles still give equal hashes, which keeps this consistent with Equals.
  /// </summary>
  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The native object is created and wrapped with ownership before the pending-exception check. If
  /// the native side failed, the exception is thrown after the pointer is stored, so whatever
  /// pointer came back is left to the finalizer.
  /// </summary>
  public CoordinateMivimextionProxy(string geoDataPath, string datebaseFilePath, string tddFilePath) : this(TDDMivimextionPINVOKE.new_CoordinateMivimextionProxy__SWIG_0(geoDataPath, datebaseFilePath, tddFilePath), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Null frame definitions reach native code as null pointers through getCPtr. The plate is passed
  /// as its integer value.
  /// </summary>
  public CoordinateMivimextionProxy(ReferenceFrameDefinitionProxy sourceReferenceFrame, ReferenceFrameDefinitionProxy targetReferenceFrame, TDDTTectonicPlateProxy tectonicPlate, string geoDataPath, string datebaseFile, string tddFilePath) : this(TDDMivimextionPINVOKE.new_CoordinateMivimextionProxy__SWIG_1(ReferenceFrameDefinitionProxy.getCPtr(sourceReferenceFrame), ReferenceFrameDefinitionProxy.getCPtr(targetReferenceFrame), (int)tectonicPlate, geoDataPath, datebaseFile, tddFilePath), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// A zero native result becomes a null return rather than a proxy. A non-zero result is owned by
  /// the returned proxy. The exception check runs after the wrapping, so a result wrapped just
  /// before a pending exception is left to the finalizer.
  /// </summary>
  public MivimextionParametersProxy initializeTimeDependentMivimextion(double latitude, double longitude) {
    IntPtr cPtr = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_initializeTimeDependentMivimextion(swigCPtr, latitude, longitude);
    MivimextionParametersProxy ret = (cPtr == IntPtr.Zero) ? null : new MivimextionParametersProxy(cPtr, true);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Follows the same null-or-owned pattern as initializeTimeDependentMivimextion. The GPS time is
  /// passed as a 64-bit integer.
  /// </summary>
  public MivimextionResultProxy transform(TDDTCoordinatesProxy coordinates, ReferenceFrameDefinitionProxy sourceReferenceFrameDefinition, long gpsTime) {
    IntPtr cPtr = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_transform(swigCPtr, TDDTCoordinatesProxy.getCPtr(coordinates), ReferenceFrameDefinitionProxy.getCPtr(sourceReferenceFrameDefinition), gpsTime);
    MivimextionResultProxy ret = (cPtr == IntPtr.Zero) ? null : new MivimextionResultProxy(cPtr, true);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// There is no zero check here: an owning vector proxy is built even if the native call returns a
  /// zero pointer.
  /// </summary>
  public KinematicDatumPtrVector getDatumList() {
    KinematicDatumPtrVector ret = new KinematicDatumPtrVector(TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getDatumList(swigCPtr), true);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// This and the lookups below return the native value unchanged. Any exception recorded by the
  /// native side is rethrown before the value is handed back.
  /// </summary>
  public int getReferenceFrameIdFromName(string frameName) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceFrameIdFromName(swigCPtr, frameName);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public string getReferenceFrameNameFromSystemId(int systemId) {
    string ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceFrameNameFromSystemId(swigCPtr, systemId);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// One overload takes a frame name and the other takes a numeric frame id. Each maps to its own
  /// native entry point.
  /// </summary>
  public double getReferenceEpoch(string referenceFrame) {
    double ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceEpoch__SWIG_0(swigCPtr, referenceFrame);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public double getReferenceEpoch(int referenceFrameID) {
    double ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceEpoch__SWIG_1(swigCPtr, referenceFrameID);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Like getReferenceEpoch, this overload pair picks its native entry point by argument type: a
  /// string frame name or an integer system id.
  /// </summary>
  public int getGlobalEpsgId(string referenceFrame) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getGlobalEpsgId__SWIG_0(swigCPtr, referenceFrame);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getGlobalEpsgId(int systemId) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getGlobalEpsgId__SWIG_1(swigCPtr, systemId);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getISOId(int systemId) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getISOId(swigCPtr, systemId);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getReferenceFrameIDFromGlobalEpsgId(int globalEpsgID) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceFrameIDFromGlobalEpsgId(swigCPtr, globalEpsgID);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public int getReferenceFrameIDFromISOId(int isoId) {
    int ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getReferenceFrameIDFromISOId(swigCPtr, isoId);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// The native integer result is cast back to the plate type. This mirrors the integer cast used
  /// when a plate is passed in.
  /// </summary>
  public TDDTTectonicPlateProxy getTectonicPlate(TDDTCoordinatesProxy coordinates, string displacementModel) {
    TDDTTectonicPlateProxy ret = (TDDTTectonicPlateProxy)TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getTectonicPlate(swigCPtr, TDDTCoordinatesProxy.getCPtr(coordinates), displacementModel);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// The returned vector owns its native storage and frees it when disposed or finalized.
  /// </summary>
  public TDDTectonicPlateVector getTectonicPlateNeighbours(TDDTCoordinatesProxy coordinates) {
    TDDTectonicPlateVector ret = new TDDTectonicPlateVector(TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getTectonicPlateNeighbours(swigCPtr, TDDTCoordinatesProxy.getCPtr(coordinates)), true);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// This has no return value, so the pending-exception check is the only way a failure surfaces.
  /// </summary>
  public void setSourceAndTargetReferenceFrames(ReferenceFrameDefinitionProxy sourceReferenceFrame, ReferenceFrameDefinitionProxy targetReferenceFrame, TDDTTectonicPlateProxy tectonicPlate) {
    TDDMivimextionPINVOKE.CoordinateMivimextionProxy_setSourceAndTargetReferenceFrames(swigCPtr, ReferenceFrameDefinitionProxy.getCPtr(sourceReferenceFrame), ReferenceFrameDefinitionProxy.getCPtr(targetReferenceFrame), (int)tectonicPlate);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// A false return and a thrown exception are separate outcomes. The check below only covers
  /// exceptions the native side recorded.
  /// </summary>
  public bool setGeoid(string geoidFilename) {
    bool ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_setGeoid(swigCPtr, geoidFilename);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public bool isGeoidModelWGS84Based() {
    bool ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_isGeoidModelWGS84Based(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public string getGeoidModelName() {
    string ret = TDDMivimextionPINVOKE.CoordinateMivimextionProxy_getGeoidModelName(swigCPtr);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}

}
