using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;


namespace TotalStationCalibration
{

/// <summary>
/// Adapts the instrument's automatic field calibration proxy to the common calibration interface,
/// converting between proxy types and common types through the parameter, requirement and step
/// maps.
/// </summary>
class FieldCalibrationAutomaticAdapter : FieldCalibrationAutomatic
{
    public FieldCalibrationAutomaticAdapter(ProxySensor proxySensor, IFieldCalibrationAutomaticProxy proxy)
    {
        _Listener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        _Proxy = proxy;
        _StepMapper = new CalibrationStepMapper(proxySensor);
    }

    public sealed override IEnumerable<ICalibrationStep> Steps
    {
        get
        {
            // Steps are fetched from the device and mapped only on the first read; later reads
            // return the same cached list, so changes to the device's step set are not picked up.
            if (_Steps == null)
            {
                _Steps = new List<ICalibrationStep>();
                _StepVec = _Proxy.getSteps();
                foreach (ICalibrationStepProxy step in _StepVec)
                {
                    _Steps.Add(_StepMapper.MapStep(step));
                }
            }
            return _Steps;
        }
    }

    public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
    {
        add
        {
            _Listener.Add(value);
            // The step mapper is passed to the shared listener on every subscription, so
            // step-changed events can be converted to the common step types.
            _Listener.GetListener().SetStepMapper(_StepMapper);
        }
        remove
        {
            _Listener.Remove(value);
        }
    }

    /// <summary>
    /// Access list of supported calibration parameter types.
    /// </summary>
    /// <returns>Possible CalibrationParameterTypes.</returns>
    public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
    {
        CalibrationParameterTypeVector supportedParameters = _Proxy.listSupportedCalibrationParameterTypes();
        // The result is produced lazily; the proxy call runs only when enumeration starts, and
        // again on each new enumeration.
        foreach (CalibrationParameterTypeProxy supportedParameter in supportedParameters)
        {
            yield return CalibrationParameterMap.Map.MapValueToKey(supportedParameter);
        }
    }

    /// <summary>
    /// Create calibration parameter on device.
    /// </summary>
    /// <param name="type">Calibration parameter type to create.</param>
    /// <returns>Calibration parameter of specified type.</returns>
    public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
    {
        if (type == CalibrationParameterType.IgnoreWarning)
        {
            // Only IgnoreWarning is accepted; every other type throws NotSupportedException before
            // the device is asked to create anything.
            ICalibrationParameterProxy proxyParam = _Proxy.createParameter(CalibrationParameterMap.Map.MapKeyToValue(type));
            return new CalibrationParameterIgnoreWarning(proxyParam);    // Special case where the bridge parameter itself contains information.
        }
        else
        {
            throw new System.NotSupportedException("Calibration parameter type is not supported");
        }
    }

    /// <summary>
    /// Get a list of available calibration requirement types
    /// </summary>
    /// <returns>The possible CalibrationRequirementTypes.</returns>
    public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
    {
        CalibrationRequirementTypeVector supportedRequirements = _Proxy.listSupportedCalibrationRequirementTypes();
        // As with parameter types, the device is queried anew each time the sequence is
        // enumerated.
        foreach (CalibrationRequirementTypeProxy supportedRequirement in supportedRequirements)
        {
            yield return CalibrationRequirementMapper.Map.MapValueToKey(supportedRequirement);
        }
    }

    /// <summary>
    /// Returns calibration requirement of requested type.
    /// </summary>
    /// <param name="type">Calibration requirement type.</param>
    /// <returns>Calibration requirement object.</returns>
    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
    {
        return CalibrationRequirementMapper.Map.ToCalibrationRequirement(_Proxy.getCalibrationRequirement(CalibrationRequirementMapper.Map.MapKeyToValue(type)));
    }

    /// <summary>
    /// Get the status of the requirements using the values of the supplied parameters.
    /// </summary>
    /// <param name="type">The type of requirement to check</param>
    /// <param name="parameters">The parameters to compare the requirement against.</param>
    /// <returns>The status of the requirement.</returns>
    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
    {
        // Requirement status does not depend on the supplied parameters; the same result comes
        // back as from the overload without them.
        return GetCalibrationRequirement(type); // the parameters are ignored as they are not supported.
    }

    public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
    {
        _Proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
    }

    public override void EndRunCalibration(IAsyncResult asyncResult)
    {
        // Blocks until the asynchronous run completes when it has not finished yet.
        AsyncHelper.EndMethod(asyncResult);
    }

    private readonly IFieldCalibrationAutomaticProxy _Proxy;
    private readonly CalibrationStepMapper _StepMapper;

    private List<ICalibrationStep> _Steps;
    private ICalibrationStepVector _StepVec;
    private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _Listener;
} //FieldCalibrationAutomaticAdapter
} // namespace
