namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// A {@link CalibrationParameter} is a "one fits all" interface to set parameters for a {@link Calibration}. Each
/// {@link CalibrationParameter} of parent class Calibration hosts different kind of typed parameters. The type of the
/// parameter can be retrieved using {@link CalibrationParameter#getCalibrationParameterType()}, then the subclass can be
/// retrieved using the appropriate "SpecificTypeCalibrationParameter" method. After configure this instance it must be
/// added to a {@link Calibration} using a VectorType Object ({@link
/// CalibrationContainer#runCalibrationBlocking(CalibrationParameterVector)}). For proper memory management the instance
/// must be deleted after use.
/// 
/// Currently Supported CalibrationParameter subclasses: * {@link CalibrationParameterIgnoreWarning} 
/// </summary>
public class ICalibrationParameterProxy : IDisposable {

  /// <summary>
  /// A zero handle marks a disposed or empty wrapper.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// True for instances made by createParameter, which then free the native object on dispose.
  /// </summary>
  protected bool swigCMemOwn;

  public ICalibrationParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationParameterProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears the own flag before the native delete so the object is freed at most once.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    // Wrappers are equal when they share the native pointer.
    return obj is ICalibrationParameterProxy && this.swigCPtr.Handle.ToInt64() == ((ICalibrationParameterProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    // Only the low 32 bits of the pointer are kept in the hash.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

/// <summary>
/// Get the Type of the wrapped parameter. <i>Simulation Only</i> 
/// </summary>
public virtual CalibrationParameterTypeProxy getCalibrationParameterType() {
    CalibrationParameterTypeProxy ret = (CalibrationParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.ICalibrationParameterProxy_getCalibrationParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Get the parameter as a {@link CalibrationParameterIgnoreWarning} if the host type matches. <i>Simulation
/// Only</i> 
/// </summary>
/// <param name="iObj"> - Instance  
/// </param>
/// <returns> A valid {@link CalibrationParameterIgnoreWarning} if the related {@link CalibrationParameter.TYPE} is
///         {@link CalibrationParameter.TYPE.IGNORE_WARNING} otherwise this method will return always null to avoid
///         wrong casts. <b>This instance must manually disposed after use to avoid memory leaks.</b>  
/// </returns>
public static ICalibrationParameterIgnoreWarningProxy getCalibrationParameterIgnoreWarning(ICalibrationParameterProxy iObj) {
    // A null iObj is passed as a zero handle to the native call.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationParameterProxy_getCalibrationParameterIgnoreWarning(ICalibrationParameterProxy.getCPtr(iObj));
    // The view is not owned and shares memory with iObj, so it must not be used after iObj is
    // disposed. A zero pointer, returned when the type does not match, gives null.
    ICalibrationParameterIgnoreWarningProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationParameterIgnoreWarningProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
