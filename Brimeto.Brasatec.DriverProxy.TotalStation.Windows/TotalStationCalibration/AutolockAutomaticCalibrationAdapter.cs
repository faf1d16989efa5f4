/*
 * Adapts a native autolock automatic-calibration proxy to the managed AutolockCalibrationAutomatic
 * API. Steps are read from the proxy once and mapped through a CalibrationStepMapper, and that
 * same mapper is handed to the step-changed listener so events describe steps the same way.
 * Parameter and requirement types are translated in both directions through MappingTable lookups.
 * Calibration runs are forwarded to the proxy with their parameters converted to proxy form.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace TotalStationCalibration
{
    using Brimeto.Brasatec.DriverCommon;

    class AutolockAutomaticCalibrationAdapter : AutolockCalibrationAutomatic
    {
        private readonly IAutolockAutomaticCalibrationProxy _autolockAutomaticCalibrationProxy;
        private readonly CalibrationStepMapper _stepMapper;

        private List<ICalibrationStep> _steps;
        /// <summary>
        /// Holds the vector returned by getSteps in a field, not a local, so the adapter keeps a
        /// reference to the proxies the mapped steps were built from.
        /// </summary>
        private ICalibrationStepVector _stepProxies;

        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListenerBridgeContainer;

        public AutolockAutomaticCalibrationAdapter(ProxySensor proxySensor, IAutolockAutomaticCalibrationProxy proxy)
        {
            _autolockAutomaticCalibrationProxy = proxy;
            _stepMapper = new CalibrationStepMapper(proxySensor);
            // The container is given the proxy's add and remove methods, so subscribing and
            // unsubscribing on the proxy are done through the container rather than here.
            _calibrationStepChangedListenerBridgeContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // Lazy cache: only the first read queries the proxy and maps the steps, and later
                // reads return the same list. Steps that change on the proxy side after that are
                // not picked up.
                if (_steps == null)
                {
                    _stepProxies = _autolockAutomaticCalibrationProxy.getSteps();
                    _steps = new List<ICalibrationStep>();
                    foreach (ICalibrationStepProxy stepProxy in _stepProxies)
                        _steps.Add(_stepMapper.MapStep(stepProxy));
                }

                return _steps;
            }
        }

        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedListenerBridgeContainer.Add(value);

                // The mapper is set again after every Add. This makes step-changed events map
                // steps with the same mapper the Steps property uses.
                var listener = _calibrationStepChangedListenerBridgeContainer.GetListener();
                listener.SetStepMapper(_stepMapper);
            }
            remove { _calibrationStepChangedListenerBridgeContainer.Remove(value); }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            CalibrationParameterTypeVector supportedParameterTypeVectorProxy = _autolockAutomaticCalibrationProxy.listSupportedCalibrationParameterTypes();
            // Because this is an iterator, the proxy is queried only when enumeration starts, and
            // it is queried again on each new enumeration.
            foreach(CalibrationParameterTypeProxy calibrationParameterType in supportedParameterTypeVectorProxy)
                yield return MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapValueToKey(calibrationParameterType);
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // Only IgnoreWarning can be created. Any other type throws NotSupportedException, even
            // if ListSupportedParameterTypes reports it as supported.
            if (type == CalibrationParameterType.IgnoreWarning)
                return new CalibrationParameterIgnoreWarning(
                    _autolockAutomaticCalibrationProxy.createParameter(
                        MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapKeyToValue(type)));
            else
                throw new NotSupportedException("Calibration parameter type is not supported");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            CalibrationRequirementTypeVector supportedCalibrationRequirementTypeVectorProxy = _autolockAutomaticCalibrationProxy.listSupportedCalibrationRequirementTypes();
            foreach (CalibrationRequirementTypeProxy calibrationRequirementType in supportedCalibrationRequirementTypeVectorProxy)
                yield return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(calibrationRequirementType);
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // The managed type is mapped to its proxy value and queried on the proxy. The proxy's
            // result is then converted back to a managed requirement.
            var mappedType = MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type);
            var returnedType = _autolockAutomaticCalibrationProxy.getCalibrationRequirement(mappedType);
            return MappingTable<CalibrationRequirementMapper, CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(returnedType);
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, so this gives the same result as the single-argument
            // overload.
            return GetCalibrationRequirement(type);
        }

        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // All parameters are converted to proxy form in one call. The call does not return
            // until the proxy's blocking run returns.
            _autolockAutomaticCalibrationProxy.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Finishing an asynchronous run is handed entirely to AsyncHelper.EndMethod, and the
            // proxy is not called here.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
