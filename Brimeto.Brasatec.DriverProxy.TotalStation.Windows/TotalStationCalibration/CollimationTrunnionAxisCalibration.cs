/*
 * Adapts a device-side collimation and trunnion axis calibration proxy to the
 * CollimationAndTrunnionAxisErrorCalibration base type. Steps are fetched from the proxy once and
 * converted by a step mapper. The same mapper is handed to the step-changed listener, so steps in
 * event arguments are converted the same way as those in Steps. Requirement types and requirements
 * are translated through a mapping table in both directions. Running the calibration forwards
 * mapped parameters to the proxy, and no calibration parameter types are offered.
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
    internal class CollimationTrunnionAxisCalibration : CollimationAndTrunnionAxisErrorCalibration
    {
        private readonly ICollimationAndTrunnionAxisErrorCalibrationProxy _collimationAndTrunnionAxisErrorCalibration;
        private readonly CalibrationStepMapper _stepMapper;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListener;

        public CollimationTrunnionAxisCalibration(ProxySensor proxySensor, ICollimationAndTrunnionAxisErrorCalibrationProxy proxy)
        {
            _collimationAndTrunnionAxisErrorCalibration = proxy;
            _stepMapper = new CalibrationStepMapper(proxySensor);
            // The container is given the proxy's add and remove methods, so subscribing to the
            // .NET event registers a listener with the proxy.
            _calibrationStepChangedListener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        /// <summary>
        /// Stays null until Steps is first read; _stepsProxy holds the proxy vector the list was
        /// built from.
        /// </summary>
        private List<ICalibrationStep> _steps;
        private ICalibrationStepVector _stepsProxy;

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The first read fetches the proxy vector and maps each element. Later reads
                // return the same cached list, so later changes on the proxy side are not
                // reflected.
                if (_steps == null)
                {
                    _stepsProxy = _collimationAndTrunnionAxisErrorCalibration.getSteps();
                    _steps = new List<ICalibrationStep>();
                    foreach (var step in _stepsProxy)
                    {
                        _steps.Add(_stepMapper.MapStep(step));
                    }
                }
                return _steps;
            }
        }
        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedListener.Add(value);
                // After each subscription the listener gets the shared mapper, so event steps
                // match the objects built for Steps.
                _calibrationStepChangedListener.GetListener().SetStepMapper(_stepMapper);
            }
            remove
            {
                _calibrationStepChangedListener.Remove(value);
            }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Empty, consistent with CreateParameter rejecting every type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // Every type is rejected because none is listed as supported.
            throw new ArgumentException("Unsupported parameter", "type");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            // Because this method uses yield, the proxy is queried only when the result is
            // enumerated, and again on each enumeration.
            var supportedRequirementTypes = _collimationAndTrunnionAxisErrorCalibration.listSupportedCalibrationRequirementTypes();
            foreach (var requirementType in supportedRequirementTypes)
            {
                yield return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(requirementType);
            }
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // The public type is mapped to its proxy value, the proxy is queried, and its answer
            // is converted back to a public requirement.
            return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(_collimationAndTrunnionAxisErrorCalibration.getCalibrationRequirement(
                MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type)));
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so the result is the same as the single-argument
            // overload.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are converted to proxy form before the proxy's blocking run is
            // called.
            _collimationAndTrunnionAxisErrorCalibration.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
        }
        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Completion of an asynchronous run is delegated to AsyncHelper using the given
            // result.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
