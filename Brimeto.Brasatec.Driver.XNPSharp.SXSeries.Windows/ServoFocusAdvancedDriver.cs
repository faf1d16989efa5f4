using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace DeviceMessages
{
    
    /// <summary>
    /// This class implements the servo focus advanced interface.
    /// </summary>
    internal class ServoFocusAdvancedDriver : BrasatecServoFocusAdvancedBase
    {
        
        /// <summary>
        /// The sensor this view works on.
        /// </summary>
        private readonly InstrumentSensor _sensor;
        
        /// <summary>
        /// This variable holds the focus mode returned by the GET parameter.
        /// </summary>
        private FocusMode focusModeParameterGET;
        
        /// <summary>
        /// Initializes a new instance of the <see cref="ServoFocusAdvancedDriver"/> class.
        /// </summary>
        /// <param name="sensor">
        /// A reference to the sensor object that will be used for this view.
        /// </param>
        public ServoFocusAdvancedDriver(InstrumentSensor sensor)
        {
            // The sensor reference is stored as given; every later call dereferences it through
            // _sensor.Instrument or _sensor.XnpConnection.
            this._sensor = sensor;
            // Focus mode is tracked locally rather than read from the instrument, so it starts as
            // Manual until a focus mode parameter is set.
            focusModeParameterGET = FocusMode.Manual;
        }
        
        /// <summary>
        /// A convenience method for setting the servo focus state.
        /// </summary>
        /// <param name="focusing">
        /// 'true' to set the instrument to <see cref="ServoFocusState.Focusing"/>;
        /// 'false' to set it to <see cref="ServoFocusState.Idle"/>.
        /// </param>
        internal void SetFocusState(bool focusing)
        {
            ServoFocusState servoFocusState;
            if (focusing)
            {
                servoFocusState = ServoFocusState.Focusing;
            }
            else
            {
                servoFocusState = ServoFocusState.Idle;
            }
            // The property is only assigned when the state actually changes, so calling this twice
            // with the same value makes a single transition.
            if ((ServoFocusState != servoFocusState))
            {
                ServoFocusState = servoFocusState;
            }
        }
        
        /// <summary>
        /// Return the servo focus parameter types supported by this instrument.
        /// </summary>
        /// <returns>Sequence of parameter types.</returns>
        /// <remarks>
        /// Supported parameters are:
        /// <see cref="ServoFocusParameterType.FocusMode"/>, 
        /// <see cref="ServoFocusParameterType.Distance_Meters"/> and 
        /// <see cref="ServoFocusParameterType.Position_Steps"/>.
        /// </remarks>
        public override IEnumerable<ServoFocusParameterType> ListSupportedParameterTypes()
        {
            yield return ServoFocusParameterType.FocusMode;
            yield return ServoFocusParameterType.Distance_Meters;
            yield return ServoFocusParameterType.Position_Steps;
        }
        
        /// <summary>
        /// Create an empty parameter object for <see cref="SetParameter"/> or fill an object with values for <see cref="GetParameter"/>.
        /// </summary>
        /// <returns>An <see cref="IServoFocusAdvancedParameter"/> object instance of desired type.</returns>
        /// <param name="parameterType">Selects the parameter type to create.</param>
        public override IServoFocusAdvancedParameter CreateParameter(ServoFocusParameterType parameterType)
        {
            switch (parameterType)
            {
                case ServoFocusParameterType.FocusMode:
                    // Both Manual and Auto are offered, with Auto as the default passed to the
                    // parameter object.
                    IServoFocusAdvancedParameterFocusMode retVal = new ServoFocusParameterFocusMode(new FocusMode[] {
                                FocusMode.Manual,
                                FocusMode.Auto}, FocusMode.Auto);
                    return retVal;
                case ServoFocusParameterType.Distance_Meters:
                    // Distance starts at zero; GetParameter overwrites it with the instrument
                    // reading, and callers of SetParameter are expected to fill it in.
                    IServoFocusAdvancedParameterDistanceMeters retVal_1 = new ServoFocusDistanceMeters(0);
                    return retVal_1;
                case ServoFocusParameterType.Position_Steps:
                    // Step parameters carry the instrument's channel count and active scan id at
                    // the moment of creation, so a later scan change is not reflected in an object
                    // created earlier.
                    IServoFocusAdvancedParameterPositionSteps retVal_2 = new ServoFocusPositionSteps(0, _sensor.Instrument.ChannelCount, _sensor.Instrument.ActiveScanId);
                    return retVal_2;
                default:
                    // Any type not yielded by ListSupportedParameterTypes ends here.
                    throw new System.ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are suppo" +
                            "rted");
            }
        }
        
        /// <summary>
        /// Set the servo focus parameters.
        /// </summary>
        /// <param name="parameter">A parameter object containing new servo focus parameters.</param>
        /// <exception cref="ArgumentNullException">
        /// If the parameter object is null.
        /// </exception>
        /// <exception cref="ArgumentException">
        /// If parameter object is invalid.
        /// </exception>
        public override void SetParameter(IServoFocusAdvancedParameter parameter)
        {
            // Connection is checked before the null check, so a disconnected sensor reports that
            // even when the parameter is null.
            _sensor.CheckConnected();
            if ((parameter == null))
            {
                throw new System.ArgumentNullException("parameter");
            }
            // The parameter is matched by interface in a fixed order; an object implementing
            // several of these interfaces is handled only as the first match.
            if ((parameter is IServoFocusAdvancedParameterFocusMode))
            {
                IServoFocusAdvancedParameterFocusMode focusModeParameterSET = ((IServoFocusAdvancedParameterFocusMode)(parameter));
                // Any mode other than Auto is sent to the instrument as Manual.
                _sensor.Instrument.SetMode(((focusModeParameterSET.Mode == FocusMode.Auto) ? FocusMode2.FocusAuto : FocusMode2.FocusManual), default(CameraInformation), SxSeriesInstrument.ToggleState.On);
                // The local mode is updated only after SetMode returns, so a throwing call leaves
                // the previous value in place.
                this.focusModeParameterGET = focusModeParameterSET.Mode;
                return;
            }
            if ((parameter is IServoFocusAdvancedParameterDistanceMeters))
            {
                IServoFocusAdvancedParameterDistanceMeters distanceParameterSET = ((IServoFocusAdvancedParameterDistanceMeters)(parameter));
                try
                {
                    // The state is Focusing only for the duration of the move; the finally block
                    // returns it to Idle even if the instrument call throws.
                    ServoFocusState = ServoFocusState.Focusing;
                    _sensor.Instrument.SetFocusDistance(distanceParameterSET.DistanceMeters, default(CameraInformation));
                    // An explicit distance implies manual focus, so the tracked mode switches to
                    // Manual.
                    this.focusModeParameterGET = FocusMode.Manual;
                }
                finally
                {
                    ServoFocusState = ServoFocusState.Idle;
                }
                return;
            }
            if ((parameter is IServoFocusAdvancedParameterPositionSteps))
            {
                IServoFocusAdvancedParameterPositionSteps focusPositionStepsSet = ((IServoFocusAdvancedParameterPositionSteps)(parameter));
                try
                {
                    ServoFocusState = ServoFocusState.Focusing;
                    _sensor.Instrument.MoveStepper(focusPositionStepsSet.PositionSteps);
                    // Moving the stepper directly also implies manual focus.
                    this.focusModeParameterGET = FocusMode.Manual;
                }
                finally
                {
                    ServoFocusState = ServoFocusState.Idle;
                }
                return;
            }
            // Reached for a non-null parameter that implements none of the three supported
            // interfaces.
            throw new System.ArgumentException("Invalid IServoFocusAdvancedParameter.", "parameter");
        }
        
        /// <summary>
        /// Get the current value of a servo focus parameter.
        /// </summary>
        /// <param name="servoFocusParameterType">The requested parameter type.</param>
        /// <returns>Parameter content for the selected servo focus parameter.</returns>
        public override IServoFocusAdvancedParameter GetParameter(ServoFocusParameterType servoFocusParameterType)
        {
            _sensor.CheckConnected();
            switch (servoFocusParameterType)
            {
                case ServoFocusParameterType.FocusMode:
                    IServoFocusAdvancedParameterFocusMode retVal = ((IServoFocusAdvancedParameterFocusMode)(CreateParameter(servoFocusParameterType)));
                    // The mode comes from the locally tracked value, not from the instrument.
                    retVal.Mode = this.focusModeParameterGET;
                    return retVal;
                case ServoFocusParameterType.Distance_Meters:
                    IServoFocusAdvancedParameterDistanceMeters retVal_1 = ((IServoFocusAdvancedParameterDistanceMeters)(CreateParameter(servoFocusParameterType)));
                    double distance;
                    // Distance and position are read live from the instrument on every call.
                    _sensor.Instrument.GetDistance(out distance);
                    retVal_1.DistanceMeters = distance;
                    return retVal_1;
                case ServoFocusParameterType.Position_Steps:
                    IServoFocusAdvancedParameterPositionSteps retVal_2 = ((IServoFocusAdvancedParameterPositionSteps)(CreateParameter(servoFocusParameterType)));
                    int position;
                    _sensor.Instrument.GetStepperPosition(out position);
                    retVal_2.PositionSteps = position;
                    return retVal_2;
                default:
                    throw new System.ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported.");
            }
        }
    }
}
