/*
 * Adapts a calibration-reset proxy object to the AutolockCalibrationReset API, translating types
 * in both directions. Steps are fetched from the proxy once on first read and converted by a
 * CalibrationStepMapper. Event subscriptions are forwarded to the proxy through a listener
 * container, whose listener receives that same mapper. Parameter and requirement types are
 * converted through mapping tables before and after each proxy call.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace TotalStationCalibration
{
  internal class AutolockCalibrationResetBridge :
    AutolockCalibrationReset
  {
    private readonly IAutolockCalibrationResetProxy _autolockCalibrationResetProxy;
    private readonly CalibrationStepMapper _stepMapper;
    /// <summary>
    /// Stays null until Steps is first read, then holds the mapped list for every later read.
    /// </summary>
    private List<ICalibrationStep> _steps;
    /// <summary>
    /// Set together with _steps on the first read of Steps.
    /// </summary>
    private ICalibrationStepVector _calibrationStepVector;
    private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _listenerBridgeContainer;

    public AutolockCalibrationResetBridge(ProxySensor proxySensor, IAutolockCalibrationResetProxy proxy)
    {
        _autolockCalibrationResetProxy = proxy;
        _stepMapper = new CalibrationStepMapper(proxySensor);
        // The container subscribes to and unsubscribes from the proxy through the two proxy
        // methods passed here.
        _listenerBridgeContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
    }

    public sealed override IEnumerable<ICalibrationStep> Steps
    {
      get
      {
        // The proxy is queried only on the first read, so changes to the proxy's steps after that
        // are not reflected in the returned list.
        if (this._steps == null)
        {
          this._steps = new List<ICalibrationStep>();
          this._calibrationStepVector = this._autolockCalibrationResetProxy.getSteps();
          // The using block disposes the enumerator even if MapStep throws partway through.
          using (ICalibrationStepVector.ICalibrationStepVectorEnumerator enumerator = this._calibrationStepVector.GetEnumerator())
          {
            while (enumerator.MoveNext())
            {
              ICalibrationStepProxy current = enumerator.Current;
              this._steps.Add(this._stepMapper.MapStep(current));
            }
          }
        }
        return this._steps;
      }
    }

    public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
    {
      add
      {
        this._listenerBridgeContainer.Add(value);
        // After each subscription, the container's listener receives the same mapper used by
        // Steps, so steps raised by the event are converted the same way.
        this._listenerBridgeContainer.GetListener().SetStepMapper(this._stepMapper);
      }
      remove
      {
        this._listenerBridgeContainer.Remove(value);
      }
    }

    public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
    {
      // Because this is an iterator method, the proxy is not queried until enumeration begins, and
      // each new enumeration queries it again.
      CalibrationParameterTypeVector.CalibrationParameterTypeVectorEnumerator enumerator = this._autolockCalibrationResetProxy.listSupportedCalibrationParameterTypes().GetEnumerator();
      try
      {
        while (enumerator.MoveNext())
        {
          CalibrationParameterTypeProxy current = enumerator.Current;
          yield return CalibrationParameterMap.Map.MapValueToKey(current);
        }
      }
      finally
      {
        // Runs when enumeration finishes or when the caller disposes the iterator early, for
        // example by breaking out of a foreach.
        enumerator?.Dispose();
      }
    }

    public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
    {
      // IgnoreWarning is the only type accepted here; any other type, even one reported by
      // ListSupportedParameterTypes, throws NotSupportedException.
      if (type == CalibrationParameterType.IgnoreWarning)
        return new CalibrationParameterIgnoreWarning(this._autolockCalibrationResetProxy.createParameter(CalibrationParameterMap.Map.MapKeyToValue(type)));
      throw new NotSupportedException("Calibration parameter type is not supported");
    }

    public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
    {
      CalibrationRequirementTypeVector.CalibrationRequirementTypeVectorEnumerator enumerator = this._autolockCalibrationResetProxy.listSupportedCalibrationRequirementTypes().GetEnumerator();
      try
      {
        while (enumerator.MoveNext())
        {
          CalibrationRequirementTypeProxy current = enumerator.Current;
          yield return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(current);
        }
      }
      finally
      {
        enumerator?.Dispose();
      }
    }

    public override ICalibrationRequirement GetCalibrationRequirement(
      CalibrationRequirementType type)
    {
      // The type is mapped to its proxy value, the proxy is queried, and the result is converted
      // into an ICalibrationRequirement.
      return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(this._autolockCalibrationResetProxy.getCalibrationRequirement(MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type)));
    }

    public override ICalibrationRequirement GetCalibrationRequirement(
      CalibrationRequirementType type,
      IEnumerable<ICalibrationParameter> parameters)
    {
      // The parameters are ignored, so this returns the same result as the single-argument
      // overload.
      return this.GetCalibrationRequirement(type);
    }

    public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
    {
      // All parameters are converted to the proxy form in one call, and this call does not return
      // until the proxy's blocking run returns.
      this._autolockCalibrationResetProxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
    }

    public override void EndRunCalibration(IAsyncResult asyncResult)
    {
      // Completion, including any result handling, is left entirely to AsyncHelper.EndMethod.
      AsyncHelper.EndMethod(asyncResult);
    }
  }
}
