/*
 * Connects a native bias-calibration proxy to the BiasCalibration base class. The step list is
 * read from the proxy once and converted by a StepMapper built from the same sensor. Step-changed
 * handlers go through a listener container that is wired to the proxy's add and remove listener
 * methods, and that container's listener is given the same mapper. A run sends the converted
 * parameters to the proxy. The parameter and requirement members report that nothing is supported,
 * and they throw when asked for anything.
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
    class BiasCalibrationAdapter : BiasCalibration
    {
        public override Brimeto.Brasatec.Interfaces.Calibration.CalibrationType Type
        {
            get { return Brimeto.Brasatec.Interfaces.Gnss.Calibration.CalibrationTypeGNSS.BiasCalibration; }
        }

        private readonly IBiasCalibrationProxy _proxy;
        private List<ICalibrationStep> _steps;
        /// <summary>
        /// Holds the native vector that getSteps returns, for the adapter's lifetime, next to the
        /// mapped list built from it.
        /// </summary>
        private ICalibrationStepVector _stepVector;
        private readonly StepMapper _stepMapper;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedContainer;

        public BiasCalibrationAdapter(Brimeto.Brasatec.DriverProxy.Common.Bridge.ProxySensor proxySensor, IBiasCalibrationProxy proxy)
        {
            _proxy = proxy;
            // The same mapper serves both Steps and the event listener, so steps reached by either
            // path are converted the same way.
            _stepMapper = new StepMapper(proxySensor);
            _calibrationStepChangedContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The list is built lazily and cached. The first read queries the proxy and maps
                // every step. Later reads return that same list, so steps that change on the
                // native side after the first read are not picked up.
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
                // This runs after every Add. The mapper is set again on the container's current
                // listener, so that listener has it once any handler has been added.
                _calibrationStepChangedContainer.GetListener().SetStepMapper(_stepMapper);
            }
            remove
            {
                _calibrationStepChangedContainer.Remove(value);
            }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // No parameter types are offered, and CreateParameter throws for every type, so this
            // adapter gives callers no way to build parameters.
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
            // The parameters are first converted by the shared CalibrationParameterMap. The caller
            // then waits until the native run call returns.
            _proxy.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
        }

        public override void EndRunCalibration(IAsyncResult asyncResult)
        {
            // Completes an asynchronous run by passing its IAsyncResult to AsyncHelper.EndMethod.
            AsyncHelper.EndMethod(asyncResult);
        }
    }

}
