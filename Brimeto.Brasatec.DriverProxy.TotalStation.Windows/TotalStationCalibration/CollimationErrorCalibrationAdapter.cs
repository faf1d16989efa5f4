/*
 * Adapts a collimation-error calibration proxy to the public CollimationErrorCalibration type by
 * forwarding each call to the proxy and translating values both ways. Steps are fetched from the
 * proxy once and mapped through a CalibrationStepMapper, and the same mapper is handed to the
 * step-changed listener so that both paths map steps with one object. Requirement types and run
 * parameters pass through MappingTable lookups. Custom calibration parameters are not offered.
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
    internal class CollimationErrorCalibrationAdapter : CollimationErrorCalibration
    {
        /// <summary>
        /// Proxy that receives every step query, requirement query and calibration run.
        /// </summary>
        private readonly ICollimationErrorCalibrationProxy _enhancedCast; 
        private readonly CalibrationStepMapper _stepMapper;
        /// <summary>
        /// Links managed handlers to the proxy's add and remove listener methods, which are passed
        /// in by the constructor.
        /// </summary>
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListener;

        public CollimationErrorCalibrationAdapter(ProxySensor proxySensor, ICollimationErrorCalibrationProxy proxy)
        {
            _enhancedCast = proxy;
            _stepMapper = new CalibrationStepMapper(proxySensor);
            _calibrationStepChangedListener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }
        private List<ICalibrationStep> _cachedSteps;
        /// <summary>
        /// Raw vector from the proxy's first getSteps call; _cachedSteps holds the mapped form of
        /// its items.
        /// </summary>
        private ICalibrationStepVector _steps;

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The list is built on the first read only, and later reads return the same list
                // without calling the proxy. For example, a vector of 3 steps yields a list of 3
                // mapped steps in the same order.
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
                // Runs after Add on every subscription and gives the listener the same mapper that
                // Steps uses.
                _calibrationStepChangedListener.GetListener().SetStepMapper(_stepMapper);
            }
            remove => _calibrationStepChangedListener.Remove(value);
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Returns an empty list, which matches CreateParameter rejecting every type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // Thrown for every value of type, because no parameter types are offered.
            throw new ArgumentException("Unsupported parameter", nameof(type));
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            CalibrationRequirementTypeVector calibrationRequirementTypeVector = _enhancedCast.listSupportedCalibrationRequirementTypes();
            // This is an iterator, so the proxy is queried only when enumeration starts and again
            // on each new enumeration. Each proxy value is turned back into the public enum by a
            // value-to-key lookup.
            foreach (var calibrationRequirementTypeProxy in calibrationRequirementTypeVector)
            {
                yield return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(
                    calibrationRequirementTypeProxy);
            }
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // Maps the public type to its proxy value, asks the proxy for the requirement, then
            // converts the proxy result into an ICalibrationRequirement.
            return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(
                _enhancedCast.getCalibrationRequirement(
                    MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map
                        .MapKeyToValue(type)));
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so the result is the same as calling the one-argument
            // overload.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are translated to their proxy form before the call. The method does not
            // return until the proxy's blocking run returns.
            _enhancedCast.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Completion of an asynchronous run is delegated wholly to AsyncHelper.EndMethod with
            // the given result.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
