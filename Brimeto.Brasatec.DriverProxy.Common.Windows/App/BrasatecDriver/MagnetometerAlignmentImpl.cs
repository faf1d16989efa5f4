/*
 * Presents a native magnetometer alignment proxy as the public MagnetometerAlignment type. The
 * constructor reads the step list from the proxy once, maps each entry through a StepMapper, and
 * keeps the first manual step as Step1Rotate. Step-changed event subscriptions go through a
 * listener container, and its listener gets the same StepMapper. No calibration parameters or
 * requirements are offered. A blocking run maps whatever parameters it is given and passes them to
 * the proxy.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class MagnetometerAlignmentImpl : Brimeto.Brasatec.Interfaces.Calibration.MagnetometerAlignment
    {
        private readonly IMagnetometerAlignmentProxy _proxyObject;
        /// <summary>
        /// Stays null until Steps is first read, then holds the mapped steps that every later read
        /// returns.
        /// </summary>
        private List<ICalibrationStep> _steps;
        /// <summary>
        /// Keeps a reference to the proxy vector the mapped steps were built from, for as long as
        /// this object exists.
        /// </summary>
        private ICalibrationStepVector _calibrationStepVector;
        private readonly StepMapper _stepMapper;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedListener;

        internal MagnetometerAlignmentImpl(ProxySensor proxySensor, IMagnetometerAlignmentProxy magnetometerAlignmentProxy)
        {
            _proxyObject = magnetometerAlignmentProxy;
            _stepMapper = new StepMapper(proxySensor);
            // Reading Steps here runs the one-time getSteps fetch during construction, so
            // _stepMapper must already be set above. The result is null if there is no manual step
            // or if the `as` cast does not match.
            Step1Rotate = Steps.FirstOrDefault(step => step.Type == CalibrationStepType.CST_Manual) as ICalibrationStepManual;
            // The container receives the proxy's add and remove methods so it can register and
            // unregister its native listener.
            _calibrationStepChangedListener = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor,
                _proxyObject.addCalibrationStepChangedListener, _proxyObject.removeCalibrationStepChangedListener);
        }

        /// <inheritdoc />
        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedListener.Add(value);
                // The step mapper is handed to the container's listener again after every add, not
                // only the first.
                _calibrationStepChangedListener.GetListener().SetStepMapper(_stepMapper);
            }
            remove
            {
                _calibrationStepChangedListener.Remove(value);
            }
        }

        /// <inheritdoc />
        public override sealed IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // Lazy load: only the first read calls the proxy, and later reads get the same
                // list instance.
                if (_steps == null)
                {
                    _calibrationStepVector = _proxyObject.getSteps();
                    
                    _steps = new List<ICalibrationStep>();
                    foreach (ICalibrationStepProxy proxy in _calibrationStepVector)
                    {
                        _steps.Add(_stepMapper.MapStep(proxy));
                    }
                }
                return _steps;
            }
        }

        /// <inheritdoc />
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // An empty list of parameter types matches CreateParameter, which throws
            // ArgumentException for every type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        /// <inheritdoc />
        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            throw new ArgumentException("Unsupported parameter", "type");
        }

        /// <inheritdoc />
        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            return Enumerable.Empty<CalibrationRequirementType>();
        }

        /// <inheritdoc />
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
        {
            // No requirement types are listed, so both overloads reject every type.
            throw new ArgumentException("Unsupported CalibrationRequirement", "type");
        }

        /// <inheritdoc />
        public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            throw new ArgumentException("Unsupported CalibrationRequirement", "type");
        }

        /// <inheritdoc />
        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are converted to the proxy form by CalibrationParameterMap, and the call
            // returns only when the proxy's blocking run returns.
            _proxyObject.runCalibrationBlocking(CalibrationParameterMap.Map.MapCalibrationParameters(parameters));
        }

        /// <inheritdoc />
        public override void EndRunCalibration(System.IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
