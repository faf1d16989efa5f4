/*
 * Exposes a native tilt calibration proxy through the TiltSensorCalibration base. Construction
 * maps the proxy's steps once through a StepMapper, keeps the first automatic step as
 * Step1Calibrate, and sets up a listener container bound to the proxy's step-change add and remove
 * methods. Later reads of Steps return the cached mapped list. Every parameter and requirement
 * query reports nothing supported, and a run forwards mapped parameters to the proxy and blocks.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace App.BrasatecDriver
{
    /// <summary>
    /// TiltSensorCalibration Windows Implementation
    /// </summary>
    internal class TiltSensorCalibrationAdapter : TiltSensorCalibration
    {
        private List<ICalibrationStep> _calibrationStepsCopy; // The C++ API do not return a copy, so we better make one
        private ICalibrationStepVector _calibrationSteps;
        private readonly ITiltCalibrationProxy _calibrationProxy;
        private readonly StepMapper _stepMapper;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>
            _eventListeners;

        /// <summary>
        /// The proxy and the mapper are set first, because the Steps read in the next statement
        /// uses both of them to fetch and map the steps.
        /// </summary>
        internal TiltSensorCalibrationAdapter(ProxySensor proxySensor, ITiltCalibrationProxy tiltCalibrationProxy)
        {
            _calibrationProxy = tiltCalibrationProxy;
            _stepMapper = new StepMapper(proxySensor);

            // Step1Calibrate is null if there is no Automatic step, or if the first one is not an
            // ICalibrationStepAutomatic.
            Step1Calibrate = Steps.FirstOrDefault(step => step.Type == CalibrationStepType.Automatic) as ICalibrationStepAutomatic;

            _eventListeners = new ListenerBridgeContainer
                <CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(
                proxySensor, tiltCalibrationProxy.addCalibrationStepChangedListener,
                tiltCalibrationProxy.removeCalibrationStepChangedListener);
        }

        /// <inheritdoc />
        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // A null cache means the steps have not been read yet. After the first read, the
                // mapped list is reused and the proxy is not queried again.
                if (_calibrationStepsCopy == null)
                {
                    _calibrationStepsCopy = new List<ICalibrationStep>();

                    _calibrationSteps = _calibrationProxy.getSteps();
                    foreach (var step in _calibrationSteps)
                    {
                        _calibrationStepsCopy.Add(_stepMapper.MapStep(step));
                    }
                }

                return _calibrationStepsCopy;
            }
        }
        /// <inheritdoc />
        public override event System.EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _eventListeners.Add(value);
                // Each subscription passes this adapter's StepMapper to the container's listener,
                // after the handler is added.
                _eventListeners.GetListener().SetStepMapper(_stepMapper);
            }
            remove { _eventListeners.Remove(value); }
        }

        /// <inheritdoc />
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // The list is empty, and CreateParameter throws ArgumentException for any type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        /// <inheritdoc />
        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new ArgumentException("Unsupported parameter", nameof(type));
        }

        /// <inheritdoc />
        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            return Enumerable.Empty<CalibrationRequirementType>();
        }

        /// <inheritdoc />
        public override ICalibrationRequirement
            GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // This throws for any type, which matches the empty requirement-type list.
            throw new ArgumentException("Unsupported CalibrationRequirement", nameof(type));
        }

        /// <inheritdoc />
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type,
            IEnumerable<ICalibrationParameter> parameters)
        {
            throw new ArgumentException("Unsupported CalibrationRequirement", nameof(type));
        }

        /// <inheritdoc />
        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // This does not return until the proxy's blocking run finishes. The parameters are
            // first converted by CalibrationParameterMap.
            _calibrationProxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
        }

        /// <inheritdoc />
        public override void EndRunCalibration(System.IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
