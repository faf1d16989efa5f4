/*
 * Wraps one native result object that carries transformed coordinates, a tectonic plate, source
 * and target reference frame IDs with their epochs, three RTX velocity components, a geoid
 * undulation, a set of Has flags and an error code. The public constructor creates a native result
 * and owns it. The internal constructor wraps a pointer supplied elsewhere, owned or not. Every
 * value lives in native storage and is fetched or written on each access. The Has flags are
 * separate native fields with their own accessors.
 */
namespace TDDMivimextion.Wrapper {
using global::System;
using global::System.Runtime.InteropServices;

/// <summary>
/// Wraps a native mivimextion-result object. Every member forwards to the native side, then
/// rethrows any exception that the native call left pending.
/// </summary>
public class MivimextionResultProxy : IDisposable {
  /// <summary>
  /// The HandleRef names this proxy as its wrapper, so the proxy stays alive for the length of each
  /// native call; Dispose sets it to zero.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Comes from the constructor's ownership flag. Dispose deletes the native result only while this
  /// is true, and clears it first so deletion happens at most once.
  /// </summary>
  private bool swigCMemOwnBase;

  internal MivimextionResultProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwnBase = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(MivimextionResultProxy obj) {
    // Lets native calls elsewhere take this result as an argument; a null proxy maps to a zero
    // handle rather than throwing.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~MivimextionResultProxy() {
    // The finalizer runs the same Dispose, so an owned native result that is never disposed is
    // deleted when the proxy is collected.
    Dispose();
  }

  public virtual void Dispose() {
    // Locking on this proxy makes concurrent Dispose calls run one at a time, so each call sees
    // the handle and flag as the previous call left them.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwnBase) {
          swigCMemOwnBase = false;
          TDDMivimextionPINVOKE.delete_MivimextionResultProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Runs even when the handle is already zero, so a repeated Dispose is harmless and the
      // finalizer is not queued again.
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is MivimextionResultProxy)
      equal = (((MivimextionResultProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }
  
  public override int GetHashCode() {
    // The long is truncated to its low 32 bits; for example, addresses 0x2_0000_0008 and 0x8 hash
    // alike.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Ownership true: Dispose or the finalizer deletes the native result this call allocates.
  /// </summary>
  public MivimextionResultProxy() : this(TDDMivimextionPINVOKE.new_MivimextionResultProxy(), true) {
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Passes the frame ID and its epoch together in one native call, whereas the
  /// SourceReferenceFrameId and SourceReferenceEpoch setters each pass one value.
  /// </summary>
  public void setSourceReferenceFrame(int sourceRefererenceFrameID, double sourceReferenceFrameEpoch) {
    TDDMivimextionPINVOKE.MivimextionResultProxy_setSourceReferenceFrame(swigCPtr, sourceRefererenceFrameID, sourceReferenceFrameEpoch);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Target counterpart of setSourceReferenceFrame, sending the ID and epoch in a single native
  /// call.
  /// </summary>
  public void setTargetReferenceFrame(int targetReferenceFrameID, double epoch) {
    TDDMivimextionPINVOKE.MivimextionResultProxy_setTargetReferenceFrame(swigCPtr, targetReferenceFrameID, epoch);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  public void setPlate(TDDTTectonicPlateProxy tectonicPlate) {
    // Sent as the enum's int value, so the native side receives the TDDTTectonicPlateProxy number,
    // for example 40 for TectonicPlate_Pacific.
    TDDMivimextionPINVOKE.MivimextionResultProxy_setPlate(swigCPtr, (int)tectonicPlate);
    if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
  }

  public TDDTCoordinatesProxy Coordinates { 
    get {
      IntPtr cPtr = TDDMivimextionPINVOKE.MivimextionResultProxy_Coordinates_get(swigCPtr);
      // Each get builds a new non-owning wrapper, so two reads return different proxy objects and
      // disposing either frees nothing; a zero native pointer yields null.
      TDDTCoordinatesProxy ret = (cPtr == IntPtr.Zero) ? null : new TDDTCoordinatesProxy(cPtr, false);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      // A null value is sent as a zero handle here instead of throwing.
      TDDMivimextionPINVOKE.MivimextionResultProxy_Coordinates_set(swigCPtr, TDDTCoordinatesProxy.getCPtr(value));
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public TDDTTectonicPlateProxy TectonicPlate { 
    get {
      // Cast from the native int without a range check, so values outside 0 to 56 come back
      // unnamed.
      TDDTTectonicPlateProxy ret = (TDDTTectonicPlateProxy)TDDMivimextionPINVOKE.MivimextionResultProxy_TectonicPlate_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_TectonicPlate_set(swigCPtr, (int)value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public int SourceReferenceFrameId { 
    get {
      // Frame IDs cross as plain ints, and this proxy does not check their range.
      int ret = TDDMivimextionPINVOKE.MivimextionResultProxy_SourceReferenceFrameId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_SourceReferenceFrameId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double SourceReferenceEpoch { 
    get {
      // The epoch is an unchecked double; this proxy does not tie it to SourceReferenceFrameId.
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_SourceReferenceEpoch_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_SourceReferenceEpoch_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public int TargetReferenceFrameId { 
    get {
      int ret = TDDMivimextionPINVOKE.MivimextionResultProxy_TargetReferenceFrameId_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_TargetReferenceFrameId_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double TargetReferenceEpoch { 
    get {
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_TargetReferenceEpoch_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_TargetReferenceEpoch_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double RTXVelX { 
    get {
      // One of three separate native doubles; these accessors never touch HasRTXVelocities.
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelX_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelX_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double RTXVelY { 
    get {
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelY_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelY_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double RTXVelZ { 
    get {
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelZ_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_RTXVelZ_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public double GeoidUndulation { 
    get {
      double ret = TDDMivimextionPINVOKE.MivimextionResultProxy_GeoidUndulation_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_GeoidUndulation_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public bool HasTransformedCoordinates { 
    get {
      // This proxy never sets a Has flag itself. Any link between a flag and the value beside it,
      // such as GeoidUndulation, is left to native code.
      bool ret = TDDMivimextionPINVOKE.MivimextionResultProxy_HasTransformedCoordinates_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_HasTransformedCoordinates_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public bool HasRTXVelocities { 
    get {
      bool ret = TDDMivimextionPINVOKE.MivimextionResultProxy_HasRTXVelocities_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_HasRTXVelocities_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public bool HasGeoidUndulation { 
    get {
      bool ret = TDDMivimextionPINVOKE.MivimextionResultProxy_HasGeoidUndulation_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_HasGeoidUndulation_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public bool HasSourceReferenceFrame { 
    get {
      bool ret = TDDMivimextionPINVOKE.MivimextionResultProxy_HasSourceReferenceFrame_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_HasSourceReferenceFrame_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public bool HasTargetReferenceFrame { 
    get {
      bool ret = TDDMivimextionPINVOKE.MivimextionResultProxy_HasTargetReferenceFrame_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      TDDMivimextionPINVOKE.MivimextionResultProxy_HasTargetReferenceFrame_set(swigCPtr, value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

  public TDDMivimextionErrorProxy Error { 
    get {
      // The native number is read with the proxy numbering, so 4 means
      // TDDMivimextionError_CreateTransformer; cast straight to TDDMivimextionError, the same 4
      // would read as UnknownSourceframe.
      TDDMivimextionErrorProxy ret = (TDDMivimextionErrorProxy)TDDMivimextionPINVOKE.MivimextionResultProxy_Error_get(swigCPtr);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
      return ret;
    } 
    set {
      // Written as the proxy number, not as the TDDMivimextionError number, which differs for
      // the same name.
      TDDMivimextionPINVOKE.MivimextionResultProxy_Error_set(swigCPtr, (int)value);
      if (TDDMivimextionPINVOKE.SWIGPendingException.Pending) throw TDDMivimextionPINVOKE.SWIGPendingException.Retrieve();
    } 
  }

}

}
