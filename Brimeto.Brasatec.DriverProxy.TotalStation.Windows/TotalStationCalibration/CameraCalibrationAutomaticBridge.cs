/*
 * Adapts a camera calibration proxy to the CameraCalibrationAutomatic interface, forwarding each
 * call to the proxy and converting between interface and proxy types. Steps are read from the
 * proxy once, mapped through a shared step mapper and cached. Parameter and requirement types are
 * translated in both directions through mapping tables. Step-changed subscriptions are registered
 * on the proxy through a listener container.
 */
namespace TotalStationCalibration {
  using System;
  using System.Collections.Generic;
  using Brimeto.Brasatec.DriverCommon;
  using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
  using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
  using Brimeto.Brasatec.DriverProxy.Common.Bridge;
  using WIT = Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
  using Brimeto.Brasatec.Interfaces.Calibration;
  
  internal class CameraCalibrationAutomaticBridge: Brimeto.Brasatec.Interfaces.Vision.Calibration.CameraCalibrationAutomatic {
    /// <summary>
    /// The wrapped proxy that every member forwards to.
    /// </summary>
    readonly ICameraCalibrationAutomaticProxy proxy;
    readonly CalibrationStepMapper stepMapper;
    /// <summary>
    /// Cache of mapped steps, null until Steps is first read.
    /// </summary>
    List<ICalibrationStep> steps;
    /// <summary>
    /// The vector returned by proxy.getSteps(), kept in a field while the mapped list is in use.
    /// </summary>
    ICalibrationStepVector stepVector;
    /// <summary>
    /// Holds subscribers and registers or unregisters them through the proxy's add and remove
    /// listener methods.
    /// </summary>
    readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, WIT.CalibrationStepChangedListener> stepChangedListeners;

    public CameraCalibrationAutomaticBridge(ProxySensor proxySensor, ICameraCalibrationAutomaticProxy proxy)
    {
        proxy = proxy;
        // A single mapper is shared by Steps and the step-changed listener, so both map steps the
        // same way.
        stepMapper = new CalibrationStepMapper(proxySensor);
        stepChangedListeners = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, WIT.CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
    }
    public sealed override System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep> Steps {
      get {
        // Only the first read calls the proxy; later reads return the same cached list.
        if (this.steps == null) {
          this.steps = new List<Brimeto.Brasatec.Interfaces.Calibration.ICalibrationStep>();
          this.stepVector = this.proxy.getSteps();
          foreach (ICalibrationStepProxy d in this.stepVector) {
            this.steps.Add(this.stepMapper.MapStep(d));
          }
        }
        return this.steps;
      }
    }
    public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged {
      add {
        this.stepChangedListeners.Add(value);
        // After each subscription, the container's listener is given the step mapper so it can
        // translate step-changed arguments.
        this.stepChangedListeners.GetListener().SetStepMapper(this.stepMapper);
      }
      remove {
        this.stepChangedListeners.Remove(value);
      }
    }
    /// <summary>
    /// An iterator, so the proxy is only asked for types when the result is enumerated.
    /// </summary>
    public override System.Collections.Generic.IEnumerable<CalibrationParameterType> ListSupportedParameterTypes() {
      foreach (CalibrationParameterTypeProxy d in this.proxy.listSupportedCalibrationParameterTypes()) {
        yield return MappingTable<WIT.CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapValueToKey(d);
      }
    }
    public override ICalibrationParameter CreateParameter(CalibrationParameterType type) {
      // IgnoreWarning is the only type handled; any other type throws, even one that
      // ListSupportedParameterTypes returns.
      if (type == CalibrationParameterType.IgnoreWarning) {
        return new WIT.CalibrationParameterIgnoreWarning(this.proxy.createParameter(MappingTable<WIT.CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapKeyToValue(type)));
      }
      throw new System.NotSupportedException("Calibration parameter type is not supported");
    }
    public override System.Collections.Generic.IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes() {
      foreach (CalibrationRequirementTypeProxy d in this.proxy.listSupportedCalibrationRequirementTypes()) {
        yield return CalibrationRequirementMapper.Map.MapValueToKey(d);
      }
    }
    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type) {
      // Maps the type to its proxy value, queries the proxy, then converts the result back to an
      // interface requirement.
      return CalibrationRequirementMapper.Map.ToCalibrationRequirement(this.proxy.getCalibrationRequirement(CalibrationRequirementMapper.Map.MapKeyToValue(type)));
    }
    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, System.Collections.Generic.IEnumerable<ICalibrationParameter> parameters) {
      // Delegates to the single-argument overload, so the parameters are not used.
      return this.GetCalibrationRequirement(type);
    }
    public override void RunCalibrationBlocking(System.Collections.Generic.IEnumerable<ICalibrationParameter> parameters) {
      // Parameters are converted to proxy form, and the call blocks until the proxy returns.
      this.proxy.runCalibrationBlocking(WIT.CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
    }
    public override void EndRunCalibration(IAsyncResult asyncResult) {
      // Completes an asynchronous calibration run by passing its result to AsyncHelper.EndMethod.
      AsyncHelper.EndMethod(asyncResult);
    }
  }
}
