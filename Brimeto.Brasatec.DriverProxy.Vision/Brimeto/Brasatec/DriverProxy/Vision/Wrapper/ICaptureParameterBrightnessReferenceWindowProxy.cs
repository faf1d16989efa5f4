/*
 * Wraps a native brightness reference window, given as a center column, a center row and a size,
 * each a normalized double with a getter and setter that forward to NativeMethods. The wrapper
 * deletes the native object only when built with cMemoryOwn true. Dispose can run more than once
 * because it zeroes the handle. After every native call, a pending NativeMethods.ErrorState is
 * turned into a thrown exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class ICaptureParameterBrightnessReferenceWindowProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native window; pass false for a pointer whose
  /// lifetime is managed elsewhere.
  /// </summary>
  public ICaptureParameterBrightnessReferenceWindowProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterBrightnessReferenceWindowProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The finalizer runs Dispose, so an owned native window is released even if callers never
  /// dispose it; SuppressFinalize inside Dispose stops a second run.
  /// </summary>
  ~ICaptureParameterBrightnessReferenceWindowProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICaptureParameterBrightnessReferenceWindowProxy(swigCPtr);
        }
        this.swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
    GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Only native handles are compared; after Dispose both handles are zero, so any two disposed
  /// wrappers of this type compare equal.
  /// </summary>
  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICaptureParameterBrightnessReferenceWindowProxy)
        equal = (((ICaptureParameterBrightnessReferenceWindowProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
      return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Getters return whatever the native side holds; nothing is clamped or validated in managed
  /// code.
  /// </summary>
  public virtual double getNormalizedCenterColumn() {
    double ret = NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterColumn(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// Setters return nothing, so the only failure signal is the exception thrown from ErrorState
  /// after the native call.
  /// </summary>
  public virtual void setNormalizedCenterColumn(double value) {
    NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterColumn(swigCPtr, value);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual double getNormalizedCenterRow() {
    double ret = NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedCenterRow(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setNormalizedCenterRow(double value) {
    NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedCenterRow(swigCPtr, value);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual double getNormalizedWindowSize() {
    double ret = NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_getNormalizedWindowSize(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setNormalizedWindowSize(double value) {
    NativeMethods.ICaptureParameterBrightnessReferenceWindowProxy_setNormalizedWindowSize(swigCPtr, value);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
