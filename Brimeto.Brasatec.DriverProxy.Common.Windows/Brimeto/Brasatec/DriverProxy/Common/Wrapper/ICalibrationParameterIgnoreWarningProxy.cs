namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// This class marks a {@link CalibrationParameter} as safe to ignore even if it is not valid. Consider implementing a
/// warning to tell the user what might be wrong with the parameter. 
/// </summary>
public class ICalibrationParameterIgnoreWarningProxy : IDisposable {

  /// <summary>
  /// A zero handle marks a disposed wrapper.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// False for instances from getCalibrationParameterIgnoreWarning, so those never free the native
  /// object.
  /// </summary>
  protected bool swigCMemOwn;

  public ICalibrationParameterIgnoreWarningProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationParameterIgnoreWarningProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationParameterIgnoreWarningProxy() {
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
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationParameterIgnoreWarningProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    // Identity is the native pointer, so two views of the same parameter compare equal.
    return obj is ICalibrationParameterIgnoreWarningProxy && this.swigCPtr.Handle.ToInt64() == ((ICalibrationParameterIgnoreWarningProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    // The pointer is truncated to int, so on 64-bit distinct objects may collide.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

/// <summary>
/// Get the {@link CalibrationParameter.TYPE} of the containing {@link CalibrationParameter}. 
/// </summary>
public virtual CalibrationParameterTypeProxy getCalibrationParameterType() {
    CalibrationParameterTypeProxy ret = (CalibrationParameterTypeProxy)BrimetoBrasatecCommonPINVOKE.ICalibrationParameterIgnoreWarningProxy_getCalibrationParameterType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Check the state of the ignore flag. If set to true it is safe to ignore invalid calibration parameters of this
/// type but not recommended if other calibration values depends on it. However significant goes may be introduced if
/// the parameter is invalid. A warning must be implemented to tell the user about the significance of the parameter.
/// The default value is false 
/// </summary>
public virtual bool getIgnore() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationParameterIgnoreWarningProxy_getIgnore(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Define a behaviour of the related calibration if the hosted parameter is not valid. 
/// </summary>
/// <param name="ignore"> - true to ignore an invalid parameter of this type and false if the calibration should return an
///            error state.  
/// </param>
public virtual void setIgnore(bool ignore) {
    // The flag is set on the native parameter itself, so it holds for every wrapper of that
    // object.
    BrimetoBrasatecCommonPINVOKE.ICalibrationParameterIgnoreWarningProxy_setIgnore(swigCPtr, ignore);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
