/*
 * Adapts a tilt-compensator calibration proxy to the public CompensatorCalibration type. Steps are
 * read from the proxy once and mapped, and step-change events share that step mapper. The adapter
 * offers neither parameters nor requirements, and only running the calibration reaches the proxy
 * beyond steps and events.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace TotalStationCalibration
{
    internal class CompensatorCalibrationAdapter : CompensatorCalibration
    {
        private readonly ITiltCompensatorCalibrationProxy _enhancedCast;
        private readonly CalibrationStepMapper _stepMapper;
        /// <summary>
        /// Links managed handlers to the proxy's add and remove listener methods, which are passed
        /// in by the constructor.
        /// </summary>
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListener;

        public CompensatorCalibrationAdapter(ProxySensor proxySensor, ITiltCompensatorCalibrationProxy proxy)
        {
            _enhancedCast = proxy;
            _stepMapper = new CalibrationStepMapper(proxySensor);
            _calibrationStepChangedListener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }
        private List<ICalibrationStep> _cachedSteps;
        /// <summary>
        /// Raw vector from the first getSteps call, which is the source of _cachedSteps.
        /// </summary>
        private ICalibrationStepVector _steps;

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The mapped list is built once; every later read returns that same list without
                // calling the proxy.
                if (_cachedSteps == null)
                {
                    _steps = _enhancedCast.getSteps();
                    _cachedSteps = new List<ICalibrationStep>();
                    foreach (var step in _steps)
                    {
                        _cachedSteps.Add(_stepMapper.MapStep(step));
                    }
                }

                return _cachedSteps;
            }
        }

        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedListener.Add(value);
                // Set after each Add, so the listener maps steps with the same mapper as Steps.
                _calibrationStepChangedListener.GetListener().SetStepMapper(_stepMapper);
            }
            remove => _calibrationStepChangedListener.Remove(value);
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // No parameter types are offered, so CreateParameter throws for any type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new ArgumentException("Unsupported parameter", nameof(type));
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            // Empty, so no requirement type is accepted by GetCalibrationRequirement.
            return Enumerable.Empty<CalibrationRequirementType>();
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // Thrown for every type; the proxy is never asked for requirements.
            throw new ArgumentException("Unsupported CalibrationRequirement", nameof(type));
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are ignored, so this overload throws just as the one-argument form does.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are converted to proxy types first, and the method then blocks until the
            // proxy run returns.
            _enhancedCast.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Finishes an asynchronous run by delegating to AsyncHelper.EndMethod.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
