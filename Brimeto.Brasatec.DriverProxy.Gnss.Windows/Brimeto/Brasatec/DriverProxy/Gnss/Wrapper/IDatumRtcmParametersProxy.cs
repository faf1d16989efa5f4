/*
 * Gives managed code read access to a native datum-parameters object through a HandleRef. Each
 * getter forwards the handle to a NativeBindings function and, if that call left a pending
 * exception, throws it instead of returning. Values come back as ints, doubles or strings, and two
 * of them as enum types cast from the native result. Ownership is fixed at construction. Dispose,
 * called directly or from the finalizer, deletes the native object only when this wrapper owns it
 * and then zeroes the handle, so getters called afterwards pass a zero handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

/// <summary>
/// Read-only view of a native datum parameters object holding mivimextion values, ellipsoid axes
/// and source and target names.
/// </summary>
public class IDatumRtcmParametersProxy : IDisposable {
  /// <summary>
  /// Holds the native pointer together with this wrapper so the wrapper cannot be finalized while a
  /// native call is using it.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// Decides whether Dispose deletes the native object; once Dispose has run it is false.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Internal, so only this assembly creates wrappers; cMemoryOwn is copied once and never set back
  /// to true.
  /// </summary>
  internal IDatumRtcmParametersProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Maps a null proxy to a zero handle, so native calls need no separate null path.
  /// </summary>
  internal static HandleRef GetHandle(IDatumRtcmParametersProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

   /// <summary>
   /// Reached only when Dispose was skipped, since Dispose suppresses finalization.
   /// </summary>
   ~IDatumRtcmParametersProxy() {
    Dispose();
  }
  public virtual void Dispose() {
    // Locking on the wrapper serializes concurrent Dispose calls, so two threads cannot both see
    // ownership set and delete twice.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is dropped before the delete call, so a repeated Dispose skips the delete
          // even if this one throws.
          swigCMemOwn = false;
          NativeBindings.delete_IDatumRtcmParametersProxy(swigCPtr);
        }
        // Reset for owning and non-owning wrappers alike, so IntPtr.Zero afterwards means
        // disposed, not deleted.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Runs on every Dispose, including repeated ones, which is harmless.
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (!(obj is IDatumRtcmParametersProxy))
      return false;
    // Compares native addresses only: wrappers sharing a pointer are equal regardless of
    // ownership, and all disposed wrappers are equal to one another.
    return swigCPtr.Handle.ToInt64() == ((IDatumRtcmParametersProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // Casting to int keeps only the low 32 bits of the address; distinct pointers can collide, but
    // equal pointers always hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getMessageNumber() {
    // Calls getMessageNumber__SWIG_1, a different binding from the plain getMessageNumber that the
    // grid-residuals proxy calls; both names exist in NativeBindings, so keep the suffix when
    // editing.
    int ret = NativeBindings.getMessageNumber__SWIG_1(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getSourceNameCounter() {
    // Fetched by its own native call; nothing here checks it against the string getSourceName
    // returns.
    int ret = NativeBindings.getSourceNameCounter(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getSourceName() {
    // The exception check still runs after the string is marshalled, so a failed native call
    // throws instead of returning whatever string came back.
    string ret = NativeBindings.getSourceName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getSourceKey() {
    string ret = NativeBindings.getSourceKey(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getTargetNameCounter() {
    int ret = NativeBindings.getTargetNameCounter(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getTargetName() {
    string ret = NativeBindings.getTargetName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getTargetKey() {
    string ret = NativeBindings.getTargetKey(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getSystemIDNumber() {
    // Also uses the __SWIG_1 binding rather than the grid-residuals one of the same base name.
    int ret = NativeBindings.getSystemIDNumber__SWIG_1(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getInvolvedMivimextionMessages() {
    int ret = NativeBindings.getInvolvedMivimextionMessages(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getPlateNumber() {
    int ret = NativeBindings.getPlateNumber(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual RtcmDatumCalculationTypeProxy getComputationIndicator() {
    // The cast does not validate the number, so a value with no named member in
    // RtcmDatumCalculationTypeProxy passes through as that raw value.
    RtcmDatumCalculationTypeProxy ret = (RtcmDatumCalculationTypeProxy)NativeBindings.getComputationIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual RtcmHeightIndicationTypeProxy getHeightIndicator() {
    // Same unchecked cast as getComputationIndicator, into RtcmHeightIndicationTypeProxy.
    RtcmHeightIndicationTypeProxy ret = (RtcmHeightIndicationTypeProxy)NativeBindings.getHeightIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getValidAreaLatOrigin() {
    // Valid-area doubles pass through unchanged; this wrapper applies no unit conversion or range
    // check.
    double ret = NativeBindings.getValidAreaLatOrigin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getValidAreaLongOrigin() {
    double ret = NativeBindings.getValidAreaLongOrigin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getValidAreaLatExtents() {
    double ret = NativeBindings.getValidAreaLatExtents(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getValidAreaLongExtents() {
    double ret = NativeBindings.getValidAreaLongExtents(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getDX() {
    // Each of DX through SF is a separate native call with its own exception check; the wrapper
    // caches nothing, so every read goes to the native object.
    double ret = NativeBindings.getDX(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getDY() {
    double ret = NativeBindings.getDY(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getDZ() {
    double ret = NativeBindings.getDZ(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getRX() {
    double ret = NativeBindings.getRX(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getRY() {
    double ret = NativeBindings.getRY(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getRZ() {
    double ret = NativeBindings.getRZ(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSF() {
    double ret = NativeBindings.getSF(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMoloBadekasX() {
    // The MoloBadekas X, Y and Z values follow the same per-call pattern and are read
    // independently of one another.
    double ret = NativeBindings.getMoloBadekasX(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMoloBadekasY() {
    double ret = NativeBindings.getMoloBadekasY(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMoloBadekasZ() {
    double ret = NativeBindings.getMoloBadekasZ(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSourceSemiMajorAxis() {
    // Source and target axes are four separate calls; nothing here relates the semi-major value to
    // the semi-minor one.
    double ret = NativeBindings.getSourceSemiMajorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSourceSemiMinorAxis() {
    double ret = NativeBindings.getSourceSemiMinorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getTargetSemiMajorAxis() {
    double ret = NativeBindings.getTargetSemiMajorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getTargetSemiMinorAxis() {
    double ret = NativeBindings.getTargetSemiMinorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getHorz7PQualityIndicator() {
    // The quality indicators come back as plain ints, not cast to an enum as the computation and
    // height indicators are.
    int ret = NativeBindings.getHorz7PQualityIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getVert7PQualityIndicator() {
    // Mirrors getHorz7PQualityIndicator through its own native binding.
    int ret = NativeBindings.getVert7PQualityIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
