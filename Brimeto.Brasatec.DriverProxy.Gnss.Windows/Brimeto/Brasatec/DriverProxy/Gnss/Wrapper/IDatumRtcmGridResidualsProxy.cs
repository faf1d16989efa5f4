/*
 * Wraps a native grid-residuals object behind a HandleRef and exposes its values through read-only
 * getters: message and system numbers, shift and interpolation indicators, grid origin and
 * spacing, mean offsets, three offset vectors, quality indicators and a date number. Each getter
 * passes swigCPtr to a matching NativeBindings function, then checks
 * NativeBindings.PendingException and throws the stored exception instead of returning. Whether
 * the native object is deleted is fixed at construction by cMemoryOwn. Dispose, called directly or
 * from the finalizer, deletes it only when owned and then zeroes the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IDatumRtcmGridResidualsProxy : IDisposable {
  /// <summary>
  /// Pairs the native pointer with this wrapper so the wrapper stays reachable for the length of
  /// each native call that receives it; Dispose replaces it with a zero handle.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True while this wrapper is responsible for deleting the native object; Dispose clears it
  /// before deleting, so the delete runs at most once per wrapper.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Only code in this assembly can wrap a pointer; passing cMemoryOwn as true hands deletion of
  /// cPtr to this wrapper's Dispose.
  /// </summary>
  internal IDatumRtcmGridResidualsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Lets callers hand a possibly null proxy to a native call: null becomes a zero handle instead
  /// of a NullReferenceException.
  /// </summary>
  internal static HandleRef GetHandle(IDatumRtcmGridResidualsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

   /// <summary>
   /// Runs only if Dispose was never called, because Dispose suppresses finalization; reusing
   /// Dispose means an owned native object is still deleted.
   /// </summary>
   ~IDatumRtcmGridResidualsProxy() {
    Dispose();
  }
  public virtual void Dispose() {
    // The lock makes Dispose calls on the same wrapper, including one from the finalizer, run one
    // at a time, so the ownership check and the delete cannot interleave.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clearing ownership before the native delete means a later Dispose never deletes again,
          // even if this delete throws and leaves the handle unchanged.
          swigCMemOwn = false;
          NativeBindings.delete_IDatumRtcmGridResidualsProxy(swigCPtr);
        }
        // A non-owning wrapper also drops its pointer here, so after Dispose every wrapper holds a
        // zero handle whether or not it deleted anything.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Called even when the handle was already zero, so after any explicit Dispose the finalizer
      // does not run.
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    if (!(obj is IDatumRtcmGridResidualsProxy))
      return false;
    // Equality is by native address, not by wrapper: two wrappers around the same pointer are
    // equal whatever their ownership flags, and any two disposed wrappers compare equal because
    // both hold zero.
    return swigCPtr.Handle.ToInt64() == ((IDatumRtcmGridResidualsProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to 32 bits in the default unchecked context, so 0x100000010
    // hashes to 16; equal handles still give equal hashes, which keeps this consistent with
    // Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getMessageNumber() {
    // Every getter keeps this order: native call first, then the pending-exception check, so a
    // native failure surfaces as a managed throw and ret is discarded.
    int ret = NativeBindings.getMessageNumber(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getSystemIDNumber() {
    int ret = NativeBindings.getSystemIDNumber(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getHorizontalShiftIndicator() {
    int ret = NativeBindings.getHorizontalShiftIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getVerticalShiftIndicator() {
    int ret = NativeBindings.getVerticalShiftIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getGridAreaLatOrigin() {
    double ret = NativeBindings.getGridAreaLatOrigin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getGridAreaLongOrigin() {
    double ret = NativeBindings.getGridAreaLongOrigin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getGridAreaLatSpacing() {
    double ret = NativeBindings.getGridAreaLatSpacing(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getGridAreaLongSpacing() {
    double ret = NativeBindings.getGridAreaLongSpacing(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMeanLatOffset() {
    double ret = NativeBindings.getMeanLatOffset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMeanLongOffset() {
    double ret = NativeBindings.getMeanLongOffset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMeanAltOffset() {
    double ret = NativeBindings.getMeanAltOffset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual DoubleVectorGNSS getLatOffsets() {
    // Each call builds a new DoubleVectorGNSS around the pointer the native call returns, passing
    // true as the second argument; the exception check runs only after that wrapper exists.
    DoubleVectorGNSS ret = new DoubleVectorGNSS(NativeBindings.getLatOffsets(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual DoubleVectorGNSS getLongOffsets() {
    // Same construction as getLatOffsets: a fresh wrapper on every call, never a cached one.
    DoubleVectorGNSS ret = new DoubleVectorGNSS(NativeBindings.getLongOffsets(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual DoubleVectorGNSS getAltOffsets() {
    DoubleVectorGNSS ret = new DoubleVectorGNSS(NativeBindings.getAltOffsets(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getHorizontalInterpolationMethod() {
    int ret = NativeBindings.getHorizontalInterpolationMethod(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getVerticalInterpolationMethod() {
    int ret = NativeBindings.getVerticalInterpolationMethod(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getHorizontalGridQualityIndicator() {
    int ret = NativeBindings.getHorizontalGridQualityIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getVerticalGridQualityIndicator() {
    int ret = NativeBindings.getVerticalGridQualityIndicator(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getModifiedJulianDate() {
    // Returned as the raw int from the native side; nothing here converts it to a DateTime.
    int ret = NativeBindings.getModifiedJulianDate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
