namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Wrapper for Device Calibrations 
/// </summary>
public class ICalibrationContainerProxy : IDisposable {

  /// <summary>
  /// A zero handle marks a disposed or empty wrapper; every call passes it to native code
  /// unchecked.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// True only when this wrapper must delete the native object; borrowed objects are never freed
  /// here.
  /// </summary>
  protected bool swigCMemOwn;

  public ICalibrationContainerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationContainerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationContainerProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears the own flag before deleting so the native object is freed at most once across Dispose
  /// and the finalizer.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationContainerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    // Wrappers compare equal when they share the native pointer.
    return obj is ICalibrationContainerProxy && this.swigCPtr.Handle.ToInt64() == ((ICalibrationContainerProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    // The pointer is cast to int, so on 64-bit only its low 32 bits feed the hash.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

/// <summary>
/// Return all Steps in order of execution. The first time the calibration is executed the Step type is {@link
/// CalibrationStep.TYPE.ACTION_REQUIRED}. Wait until the value is not null if this informs the user about calibration
/// progress. 
/// </summary>
public virtual ICalibrationStepVector getSteps() {
    // The returned vector is owned by the caller and is deleted when it is disposed.
    ICalibrationStepVector ret = new ICalibrationStepVector(BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_getSteps(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setSteps(ICalibrationStepVector steps) {
    // Only the native pointer is passed; a null steps argument becomes a zero handle.
    BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_setSteps(swigCPtr, ICalibrationStepVector.getCPtr(steps));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

/// <summary>
/// Adds a {@link CalibrationStepChangedListener} without adding this Calibration first. The listener will be inform
/// about every {@link CalibrationStep} update. If progress should be updated after adding a listener, the listener
/// must be added before {@link #runCalibration(CalibrationParameterVector)} is called. 
/// </summary>
/// <param name="listener"> - the listener which should be notified.  
/// </param>
public virtual void addCalibrationStepChangedListener(ICalibrationStepChangedListenerProxy listener) {
    // A null listener is passed as a zero handle; the native side holds only the pointer, so the
    // managed listener must stay alive while registered.
    BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_addCalibrationStepChangedListener(swigCPtr, ICalibrationStepChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

/// <summary>
/// Removes an already registered {@link CalibrationStepChangedListener} from this instance. 
/// </summary>
/// <param name="listener"> - the listener which should be removed.  
/// </param>
public virtual void removeCalibrationStepChangedListener(ICalibrationStepChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_removeCalibrationStepChangedListener(swigCPtr, ICalibrationStepChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

/// <summary>
/// Get the Type of the calibration. The Type determines the calibration capabilities. 
/// </summary>
public virtual CalibrationTypeProxy getType() {
    CalibrationTypeProxy ret = (CalibrationTypeProxy)BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_getType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Executes this calibration with the provided parameters. When this method is called all steps are executed
/// blocking. Starts the calibration, this will suspend all sensor data readings until complete (called automatically
/// for type USER_ASSIST and ACTION REQUIRED). This will throw a PowerSourceException if there is insufficient battery
/// power to run this calibration. 
/// </summary>
/// <param name="parameters"> - a {@link CalibrationParameterVector} to add required {@link CalibrationParameter} to the
///           calibration. Can be null in case there are no parameters required to calibrate.  
/// </param>
public virtual void runCalibrationBlocking(ICalibrationParameterVector parameters) {
    // A null parameters vector is sent as a zero handle, the case for a calibration needing no
    // parameters.
    BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_runCalibrationBlocking(swigCPtr, ICalibrationParameterVector.getCPtr(parameters));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Forwards a step change to the native container.
  /// </summary>
  public virtual void onCalibrationStepChanged(ICalibrationStepProxy step) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_onCalibrationStepChanged(swigCPtr, ICalibrationStepProxy.getCPtr(step));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

/// <summary>
/// Create an instance of a {@link CalibrationParameter} that must be installed before running capture. Use {@link
/// CalibrationContainer#listSupportedCalibrationParameterTypes()} to list supported types. 
/// </summary>
/// <param name="parameterType"> - The requested {@link CalibrationParameter} type.  
/// </param>
/// <returns> Instance of requested Type or null if type is not supported. <b>This instance must manually disposed after
///         use to avoid memory leaks.</b>  
/// </returns>
public virtual ICalibrationParameterProxy createParameter(CalibrationParameterTypeProxy parameterType) {
    // The enum is passed as its int value, so the managed and native enum numbers must match.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_createParameter(swigCPtr, (int)parameterType);
    // A zero pointer means the type is unsupported and gives null; otherwise the caller owns the
    // parameter and must dispose it.
    ICalibrationParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationParameterProxy(cPtr, true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Returns all supported {@link CalibrationParameter} objects. 
/// </summary>
/// <returns> A List of supported {@link CalibrationParameter.TYPE} values.  
/// </returns>
public virtual CalibrationParameterTypeVector listSupportedCalibrationParameterTypes() {
    // The returned vector is owned by the caller.
    CalibrationParameterTypeVector ret = new CalibrationParameterTypeVector(BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_listSupportedCalibrationParameterTypes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Check support for a {@link CalibrationParameter.TYPE}. Use {@link
/// CalibrationContainer#listSupportedCalibrationParameterTypes()} to list all supported {@link CalibrationParameter}
/// types. 
/// </summary>
public virtual bool isSupported(CalibrationParameterTypeProxy type) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_isSupported(swigCPtr, (int)type);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Returns a {@link CalibrationRequirement} object. It describes a startup action that can be executed using {@link
/// CalibrationRequirement#executeAction()}. The user is asked to see the user manual for action instructions. Use
/// {@link CalibrationContainer#listSupportedCalibrationRequirementTypes()} to list supported types. 
/// </summary>
/// <param name="type"> - The requested {@link CalibrationRequirement} type.  
/// </param>
public virtual ICalibrationRequirementProxy getCalibrationRequirement(CalibrationRequirementTypeProxy type) {
    // Not owned: disposing this wrapper never frees the requirement, which stays with the
    // container. A zero pointer is still wrapped rather than turned into null.
    ICalibrationRequirementProxy ret = new ICalibrationRequirementProxy(BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_getCalibrationRequirement(swigCPtr, (int)type), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Returns all supported {@link CalibrationRequirement} objects. 
/// </summary>
/// <returns> A List of supported {@link CalibrationRequirement.TYPE} values.  
/// </returns>
public virtual CalibrationRequirementTypeVector listSupportedCalibrationRequirementTypes() {
    // The returned vector is owned by the caller.
    CalibrationRequirementTypeVector ret = new CalibrationRequirementTypeVector(BrimetoBrasatecCommonPINVOKE.ICalibrationContainerProxy_listSupportedCalibrationRequirementTypes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
