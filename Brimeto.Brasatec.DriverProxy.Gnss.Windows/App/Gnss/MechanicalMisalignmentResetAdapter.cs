/*
 * Connects a native proxy for resetting the mechanical-misalignment calibration to the
 * MechanicalMisalignmentCalibrationReset base class. It follows the same steps as the other
 * calibration adapters. The reset's steps are fetched from the proxy and mapped once, and they are
 * then served from a cached list. Step-changed handlers go through a listener container wired to
 * the proxy, and its listener shares the adapter's StepMapper. A reset run maps the given
 * parameters and forwards them to the blocking proxy call. No parameter or requirement types are
 * exposed.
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
    class MechanicalMisalignmentResetAdapter : MechanicalMisalignmentCalibrationReset
    {
        public override Brimeto.Brasatec.Interfaces.Calibration.CalibrationType Type
        {
            get { return Brimeto.Brasatec.Interfaces.Gnss.Calibration.CalibrationTypeGNSS.MechanicalMisalignmentCalibrationReset; }
        }

        private readonly IMechanicalMisalignmentCalibrationResetProxy _proxy;
        private List<ICalibrationStep> _steps;
        /// <summary>
        /// Native vector from the first getSteps call, held for the adapter's lifetime together
        /// with the mapped steps.
        /// </summary>
        private ICalibrationStepVector _stepVector;
        private readonly StepMapper _stepMapper;
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChangedContainer;

        public MechanicalMisalignmentResetAdapter(Brimeto.Brasatec.DriverProxy.Common.Bridge.ProxySensor proxySensor, IMechanicalMisalignmentCalibrationResetProxy proxy)
        {
            _proxy = proxy;
            _stepMapper = new StepMapper(proxySensor);
            // The proxy's add and remove listener methods are passed in here, so handler
            // registration reaches the native side through the container.
            _calibrationStepChangedContainer = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // Once the list exists, it is returned unchanged. Only the first read calls
                // getSteps, and each native step is mapped exactly once.
                if ( _steps != null ) return _steps;
                _steps = new List<ICalibrationStep>();
                _stepVector = _proxy.getSteps();
                foreach ( var step in _stepVector )
                {
                    _steps.Add( _stepMapper.MapStep( step ) );
                }
                return _steps;
            }
        }


        public override event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                _calibrationStepChangedContainer.Add( value );
                // Re-applied after every Add, so the container's current listener holds the mapper
                // that converts native steps in step-change notifications.
                _calibrationStepChangedContainer.GetListener().SetStepMapper( _stepMapper );
            }
            remove
            {
                _calibrationStepChangedContainer.Remove( value );
            }
        }

        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // The reset offers no parameter types, and CreateParameter below throws for any type
            // that is requested.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        public override ICalibrationParameter CreateParameter( CalibrationParameterType type )
        {
            throw new ArgumentException( "Unsupported parameter", "type" );
        }

        public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            return Enumerable.Empty<CalibrationRequirementType>();
        }

        public override ICalibrationRequirement GetCalibrationRequirement( CalibrationRequirementType type )
        {
            throw new ArgumentException( "Unsupported CalibrationRequirement", "type" );
        }

        public override ICalibrationRequirement GetCalibrationRequirement( CalibrationRequirementType type , IEnumerable<ICalibrationParameter> parameters)
        {
            // Rejects every requirement type, whether or not parameters are supplied.
            throw new ArgumentException( "Unsupported CalibrationRequirement", "type" );
        }


        public override void RunCalibrationBlocking( IEnumerable<ICalibrationParameter> parameters )
        {
            // The caller waits for the native reset to return. The parameters pass through
            // CalibrationParameterMap before they reach the proxy.
            _proxy.runCalibrationBlocking( CalibrationParameterMap.Map.MapCalibrationParameters( parameters ) );
        }

        public override void EndRunCalibration( IAsyncResult asyncResult )
        {
            // Completes an asynchronous reset run through AsyncHelper.EndMethod.
            AsyncHelper.EndMethod( asyncResult );
        }
    }


}
