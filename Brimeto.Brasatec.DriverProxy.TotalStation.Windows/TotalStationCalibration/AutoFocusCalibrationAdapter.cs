/*
 * Exposes an auto focus calibration proxy through the AutoFocusCalibration base class by
 * translating calls, enum values and collections between the public calibration types and their
 * proxy counterparts. Step proxies are turned into ICalibrationStep objects by one shared
 * CalibrationStepMapper. The same mapper is handed to the event listener, so step change
 * notifications carry mapped steps. Parameter and requirement types go through the static
 * CalibrationParameterMap and CalibrationRequirementMapper tables in both directions.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{

internal class AutoFocusCalibrationAdapter : AutoFocusCalibration
{
    /// <summary>
    /// Bridge wrapper to the 'real' Auto Focus Calibration object.
    /// </summary>
    readonly IAutoFocusCalibrationProxy proxy;

    /// <summary>
    /// Step mapper bridge object
    /// </summary>
    readonly CalibrationStepMapper stepMapper;

    /// <summary>
    /// The internal list of steps needed to accomplish this calibration
    /// </summary>
    List<ICalibrationStep> steps;

    /// <summary>
    /// The internal collection of <see cref="ICalibrationStepProxy" /> objects needed to accomplish
    /// this calibration.  This is just a staging area for the actual list, which must be 
    /// of specific type ICalibrationStep. 
    /// </summary>
    ICalibrationStepVector stepProxies;

    /// <summary>
    /// This is the central collaboration point for managing all necessary events for this calibration.
    /// </summary>
    readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> listenerContainer;

    public AutoFocusCalibrationAdapter(ProxySensor proxySensor, IAutoFocusCalibrationProxy proxy)
    {
        proxy = proxy;
        stepMapper = new CalibrationStepMapper(proxySensor);
        // Subscribing and unsubscribing on the proxy goes through the add and remove delegates
        // given here, so handler bookkeeping stays inside the container.
        listenerContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
    }

    public sealed override IEnumerable<ICalibrationStep> Steps
    {
        get
        {
            // The list is built on first access and cached, so later reads return the same mapped
            // steps without asking the proxy again.
            if (null == steps)
            {
                steps = new List<ICalibrationStep>();

                // The proxy vector is kept in a field as the source the mapped steps were built
                // from.
                stepProxies = proxy.getSteps();
                foreach (var stepProxy in stepProxies)
                {
                    steps.Add(stepMapper.MapStep(stepProxy));
                }
            }

            return steps;
        }
    }

    public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
    {
        add
        {
            listenerContainer.Add(value);
            // Every added handler sets the step mapper on the container's listener again, so
            // raised events can map step proxies the same way as Steps does.
            listenerContainer.GetListener().SetStepMapper(stepMapper);
        }

        remove
        {
            listenerContainer.Remove(value);
        }
    }

    public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
    {
        // Because this method is an iterator, the proxy is only queried once the caller starts
        // enumerating, not when the method is called.
        CalibrationParameterTypeVector parameterTypes = proxy.listSupportedCalibrationParameterTypes();

        var enumerator = parameterTypes.GetEnumerator();
        // The try/finally disposes the proxy enumerator even when the caller stops enumerating
        // early or an exception escapes.
        try
        {
            while (enumerator.MoveNext())
            {
                CalibrationParameterTypeProxy type = enumerator.Current;
                yield return CalibrationParameterMap.Map.MapValueToKey(type);
            }
        }
        finally
        {
            if (enumerator != null)
                enumerator.Dispose();
        }
    }

    public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
    {
        // IgnoreWarning is the only parameter type this calibration can create; any other type
        // reaches the throw below.
        if (type == CalibrationParameterType.IgnoreWarning)
        {
            return new CalibrationParameterIgnoreWarning(
                proxy.createParameter(CalibrationParameterMap.Map.MapKeyToValue(type)));
        }

        throw new NotSupportedException("Calibration parameter type is not supported");
    }

    public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
    {
        CalibrationRequirementTypeVector calibrationRequirementTypes = proxy.listSupportedCalibrationRequirementTypes();

        // Same deferred enumeration and disposal pattern as ListSupportedParameterTypes.
        var enumerator = calibrationRequirementTypes.GetEnumerator();
        try
        {
            while (enumerator.MoveNext())
            {
                CalibrationRequirementTypeProxy type = enumerator.Current;
                yield return
                    CalibrationRequirementMapper.Map.MapValueToKey(type);
            }
        }
        finally
        {
            if (enumerator != null)
                enumerator.Dispose();
        }
    }

    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
    {
        // The requirement type is mapped to its proxy value, and the proxy's answer is mapped back
        // to an ICalibrationRequirement.
        return CalibrationRequirementMapper.Map.ToCalibrationRequirement(
            proxy.getCalibrationRequirement(CalibrationRequirementMapper.Map.MapKeyToValue(type)));
    }

    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
                                                                      IEnumerable<ICalibrationParameter> parameters)
    {
        // The parameters are ignored, so this gives the same result as the single-argument
        // overload.
        return GetCalibrationRequirement(type);
    }

    public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
    {
        // The parameters are converted into the proxy's parameter collection, and the call returns
        // only when the proxy call returns.
        proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
    }

    public override void EndRunCalibration(IAsyncResult asyncResult)
    {
        // Completion of the asynchronous run is left entirely to AsyncHelper.EndMethod.
        AsyncHelper.EndMethod(asyncResult);
    }
}
}
