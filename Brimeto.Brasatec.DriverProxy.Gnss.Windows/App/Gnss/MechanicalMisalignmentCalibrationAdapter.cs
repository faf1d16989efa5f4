/*
 * Connects a native mechanical-misalignment calibration proxy to the
 * MechanicalMisalignmentCalibration base class. The proxy's steps are mapped once through a
 * StepMapper tied to the sensor and then cached. Step-changed subscriptions pass through a
 * listener container whose listener is given the same mapper. A blocking run converts the
 * parameters and forwards them to the proxy. The adapter supports no parameter or requirement
 * types: the listing methods return empty sequences and the lookups throw ArgumentException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Gnss.Calibration;

namespace App.Gnss
{
    class MechanicalMisalignmentCalibrationAdapter : MechanicalMisalignmentCalibration
    {
        public override Brimeto.Brasatec.Interfaces.Calibration.CalibrationType Type
        {
            get { return Brimeto.Brasatec.Interfaces.Gnss.Calibration.CalibrationTypeGNSS.MechanicalMisalignmentCalibration; }
        }

        private readonly IMechanicalMisalignmentCalibrationProxy _proxy;
        private List<ICalibrationStep> _steps;
        /// <summary>
        /// Keeps the native vector from getSteps referenced alongside the mapped list.
        /// </summary>
        private ICalibrationStepVector _stepVector;
        private readonly StepMapper _stepMapper;
        /// <summary>
        /// The container is bound to the proxy's add and remove listener methods when the adapter
        /// is constructed.
        /// </summary>
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedContainer;

        public MechanicalMisalignmentCalibrationAdapter(Brimeto.Brasatec.DriverProxy.Common.Bridge.ProxySensor proxySensor, IMechanicalMisalignmentCalibrationProxy proxy)
        {
            _proxy = proxy;
            _stepMapper = new StepMapper(proxySensor);
            _calibrationStepChangedContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The list is built on the first read only. An empty vector from the proxy still
                // leaves a non-null empty list, so the proxy is never queried again.
                if (_steps != null) return _steps;
                _steps = new List<ICalibrationStep>();
                _stepVector = _proxy.getSteps();
                foreach (var step in _stepVector)
                {
                    _steps.Add(_stepMapper.MapStep(step));
                }
                return _steps;
            }
        }


        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedContainer.Add(value);
                // The mapper is set again after each handler is added, so the listener the
                // container returns has it for converting step-change notifications.
                _calibrationStepChangedContainer.GetListener().SetStepMapper(_stepMapper);
            }
            remove
            {
                _calibrationStepChangedContainer.Remove(value);
            }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // Returns an empty sequence. Together with CreateParameter throwing for any type, this
            // means no parameters can be created through this adapter.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new ArgumentException("Unsupported parameter", "type");
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            return Enumerable.Empty<CalibrationRequirementType>();
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            throw new ArgumentException("Unsupported CalibrationRequirement", "type");
        }

        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            throw new ArgumentException("Unsupported CalibrationRequirement", "type");
        }


        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Converts the parameters with the shared CalibrationParameterMap. The caller blocks
            // until the proxy's run call returns.
            _proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Ends an asynchronous run by handing the IAsyncResult to AsyncHelper.EndMethod.
            AsyncHelper.EndMethod(asyncResult);
        }
    }

}
