/*
 * Wraps a native object holding three unsigned time values: elapsed, remaining and predicted
 * duration. Constructors pick one of three native constructors by overload, and each getter reads
 * one value back through P/Invoke, rethrowing any exception the native side left pending. Equality
 * and hash code follow the native pointer. The object is deleted on Dispose or finalization only
 * when owned.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class TimeEstimateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public TimeEstimateProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(TimeEstimateProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~TimeEstimateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        // Only an owning wrapper deletes the object; a borrowed one just forgets the pointer.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_TimeEstimateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is TimeEstimateProxy)
      equal = (((TimeEstimateProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit handle is cut to int for the hash; equal handles still give equal hashes, which
    // is all Equals needs.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Each of the three overloads allocates a new native object that this wrapper owns.
  /// </summary>
  public TimeEstimateProxy() : this(BrimetoBrasatecCommonPINVOKE.new_TimeEstimateProxy__SWIG_0(), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public TimeEstimateProxy(uint timeElapsed, uint timeRemaining, uint predictedDuration) : this(BrimetoBrasatecCommonPINVOKE.new_TimeEstimateProxy__SWIG_1(timeElapsed, timeRemaining, predictedDuration), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Only the predicted duration is passed here; what the native side sets for the other two is not
  /// visible from this wrapper.
  /// </summary>
  public TimeEstimateProxy(uint predictedDuration) : this(BrimetoBrasatecCommonPINVOKE.new_TimeEstimateProxy__SWIG_2(predictedDuration), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public uint getTimeElapsed() {
    uint ret = BrimetoBrasatecCommonPINVOKE.TimeEstimateProxy_getTimeElapsed(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public uint getTimeRemaining() {
    uint ret = BrimetoBrasatecCommonPINVOKE.TimeEstimateProxy_getTimeRemaining(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public uint getPredictedDuration() {
    uint ret = BrimetoBrasatecCommonPINVOKE.TimeEstimateProxy_getPredictedDuration(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
