/*
 * Wraps a native direct-reflex target with advanced settings: a weak-signal flag, a DR search
 * range whose current min and max can be read and set, and min and max limits that can only be
 * read. Each accessor passes this wrapper's own pointer to one native function, then checks the
 * pending-exception slot. An error recorded by native code is thrown after the call, and nothing
 * here compares values with the limits. The class keeps its own pointer while the base wrapper
 * holds the upcast one. Dispose releases this level before calling the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IDirectReflexAdvancedTargetProxy : IDirectReflexTargetProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The upcast conversion runs before this class stores cPtr, so the base is set up with its view
  /// of the same native object first.
  /// </summary>
  internal IDirectReflexAdvancedTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IDirectReflexAdvancedTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IDirectReflexAdvancedTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          // swigCMemOwn is the inherited field, so it is already false when base.Dispose runs
          // below.
          swigCMemOwn = false;
          TotalStationCalibration.NativeBindings.CSharp_delete_IDirectReflexAdvancedTargetProxy(swigCPtr);
        }
        // Zeroing makes a second Dispose skip this block while still reaching base.Dispose.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool result;
    if (obj == null) result = false;
    else result = (obj as IDirectReflexAdvancedTargetProxy == null) ? false : ((IDirectReflexAdvancedTargetProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool isUsingWeakSignal() {
    bool ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_isUsingWeakSignal(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The flag goes straight to the native target, and isUsingWeakSignal reads back whatever native
  /// code stored.
  /// </summary>
  public virtual void useWeakSignal(bool weakSignal) {
    TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_useWeakSignal(swigCPtr, weakSignal);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Read on every call rather than cached, so a value changed on the native side is seen at once.
  /// </summary>
  public virtual double getDRSearchRangeMinLimit() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMinLimit(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getDRSearchRangeMaxLimit() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMaxLimit(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getDRSearchRangeMin() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMin(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Nothing here compares rangeMin with getDRSearchRangeMinLimit or with the current max, e.g.
  /// passing 5 while the max is 3 reaches native code unchanged.
  /// </summary>
  public virtual void setDRSearchRangeMin(double rangeMin) {
    TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMin(swigCPtr, rangeMin);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getDRSearchRangeMax() {
    double ret = TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_getDRSearchRangeMax(swigCPtr);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// As with the minimum, rangeMax is passed through unchecked, and only a pending native exception
  /// stops the call from returning normally.
  /// </summary>
  public virtual void setDRSearchRangeMax(double rangeMax) {
    TotalStationCalibration.NativeBindings.CSharp_IDirectReflexAdvancedTargetProxy_setDRSearchRangeMax(swigCPtr, rangeMax);
    if (TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

}

}
