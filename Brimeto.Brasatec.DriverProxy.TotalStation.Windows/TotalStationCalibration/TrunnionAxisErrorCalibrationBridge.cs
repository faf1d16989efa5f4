namespace TotalStationCalibration
{
    using System.Collections.Generic;
    using System.Linq;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
    using Brimeto.Brasatec.Interfaces.Calibration;

    /// <summary>
    /// Provides TrunnionAxisErrorCalibration functionality by forwarding
    /// calls to the actual driver implementation through the wrapper.
    /// </summary>
    internal class TrunnionAxisErrorCalibrationBridge : Brimeto.Brasatec.Interfaces.TotalStation.Calibration.TrunnionAxisErrorCalibration
    {
        /// <summary>
        /// Proxy for wrapper instance of the TrunnionAxisErrorCalibration
        /// </summary>
        private readonly ITrunnionAxisErrorCalibrationProxy _trunnionAxisErrorCalibration;

        /// <summary>
        /// Maps unmanaged calibration steps to managed steps
        /// </summary>
        private readonly CalibrationStepMapper _stepMapper;

        /// <summary>
        /// Bridge from driver to managed code. Manages the events
        /// </summary>
        private readonly ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener> _calibrationStepChanged;

        public TrunnionAxisErrorCalibrationBridge(ProxySensor proxySensor, ITrunnionAxisErrorCalibrationProxy proxy)
        {
            _trunnionAxisErrorCalibration = proxy;
            _stepMapper = new CalibrationStepMapper(proxySensor);
            _calibrationStepChanged = new ListenerBridgeContainer<CalibrationStepChangedEventArgs, CalibrationStepChangedListener>(proxySensor, proxy.addCalibrationStepChangedListener, proxy.removeCalibrationStepChangedListener);
        }

        /// <summary>
        /// Cached list of CalibrationSteps returned by the "Steps" getter.
        /// </summary>
        private List<ICalibrationStep> _steps;

        /// <summary>
        /// Steps proxy object returned by the wrapper.
        /// </summary>
        private ICalibrationStepVector _TransferSteps;

        /// <summary>
        /// Gets the sequence of steps of the actual calibration
        /// </summary>
        /// <value><see cref="ICalibrationStep"/>.</value>
        public sealed override IEnumerable<ICalibrationStep> Steps
        {
            get
            {
                // The step list is built once, on first read, and the same list is returned on
                // every later read, so steps that change in the driver after that are not picked
                // up here.
                if (this._steps == null)
                {
                    this._steps = new List<ICalibrationStep>();
                    // The wrapper's step vector is kept in a field next to the mapped list, so it
                    // stays referenced for as long as this bridge holds the mapped steps.
                    this._TransferSteps = this._trunnionAxisErrorCalibration.getSteps();
                    foreach (ICalibrationStepProxy calibrationStepProxy in this._TransferSteps)
                    {
                        // Steps are mapped in the order the driver returns them, so list order
                        // follows the driver's order.
                        this._steps.Add(this._stepMapper.MapStep(calibrationStepProxy));
                    }
                }

                return this._steps;
            }
        }

        /// <summary>
        /// Occurs when the steps of a calibration change,
        /// e.g. after proceeding to the next step of the calibration
        /// </summary>
        public override event System.EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged
        {
            add
            {
                this._calibrationStepChanged.Add(value);
                // The step mapper is passed to the listener on every subscribe, so events raised
                // for any subscriber can turn driver steps into managed steps.
                this._calibrationStepChanged.GetListener().SetStepMapper(this._stepMapper);
            }

            remove
            {
                // Removing a handler leaves the mapper on the listener as it is.
                this._calibrationStepChanged.Remove(value);
            }
        }

        /// <summary>
        /// Returns the list of parameter types supported by the calibration.
        /// </summary>
        /// <returns>Supported parameters</returns>
        public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
        {
            // This calibration takes no parameters, so the list is always empty; this matches
            // CreateParameter, which rejects every type.
            return Enumerable.Empty<CalibrationParameterType>();
        }

        /// <summary>
        /// Creates an empty calibration parameter corresponding to the given
        /// parameter type.
        /// </summary>
        /// <param name="type">The parameter type</param>
        /// <returns>Empty parameter</returns>
        public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
        {
            // Every type is rejected, since none is listed as supported.
            throw new System.ArgumentException("Unsupported parameter", "type");
        }

        /// <summary>
        /// Returns the list of calibration requirement types supported by the calibration.
        /// Only these types may be used for <see cref="GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType)"/>.
        /// </summary>
        /// <returns>List of CalibrationRequirementType which are supported</returns>
        public override IEnumerable<Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
        {
            CalibrationRequirementTypeVector proxiesRequirementTypes = this._trunnionAxisErrorCalibration.listSupportedCalibrationRequirementTypes();
            // The result is lazy: the driver is queried only when enumeration begins, and again on
            // every new enumeration.
            foreach (CalibrationRequirementTypeProxy requirementTypeProxy in proxiesRequirementTypes)
            {
                yield return MappingTable<CalibrationRequirementMapper, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapValueToKey(requirementTypeProxy);
            }
        }

        /// <summary>
        /// Returns a calibration requirement that corresponds to the given calibration requirement type.
        /// </summary>
        /// <param name="type">Calibration requirement type.</param>
        /// <returns>Calibration requirement</returns>
        public override ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type)
        {
            // The managed type is mapped to the driver's type, the requirement is fetched from the
            // driver, and the result is mapped back to a managed requirement.
            return MappingTable<CalibrationRequirementMapper, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.ToCalibrationRequirement(this._trunnionAxisErrorCalibration.getCalibrationRequirement(MappingTable<CalibrationRequirementMapper, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, CalibrationRequirementTypeProxy>.Map.MapKeyToValue(type)));
        }

        /// <summary>
        /// Returns a calibration requirement that corresponds to the given calibration requirement type.
        /// </summary>
        /// <param name="type">Calibration requirement type</param>
        /// <param name="parameters">Calibration parameters to be used for calibration requirement</param>
        /// <returns>Calibration requirement</returns>
        public override ICalibrationRequirement GetCalibrationRequirement(Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
        {
            // The parameters are ignored, because this calibration supports none; the result is
            // the same as for the overload without parameters.
            return this.GetCalibrationRequirement(type);
        }

        /// <summary>
        /// Initiates the calibration using the given parameters.
        /// Result are indicated by giving new steps from the <see cref="Steps"/> property.
        /// </summary>
        /// <param name="parameters">The parameters to be used for calibration</param>
        public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            // Parameters are turned into driver form before the call, and the call blocks until
            // the driver returns.
            this._trunnionAxisErrorCalibration.runCalibrationBlocking(MappingTable<CalibrationParameterMap, CalibrationParameterType, CalibrationParameterTypeProxy>.Map.MapCalibrationParameters(parameters));
        }

        /// <summary>
        /// Wait for an end of a previously called asynchronous method.
        /// </summary>
        /// <param name="asyncResult">
        /// A <see cref="System.IAsyncResult"/> that represents the asynchronous method.
        /// Usually this is the return value of the asynchronous method.
        /// </param>
        public override void EndRunCalibration(System.IAsyncResult asyncResult)
        {
            // The end of the call is handled by the shared helper, so waiting and any error from
            // the call work as they do for other asynchronous driver methods.
            AsyncHelper.EndMethod(asyncResult);
        }
    }
}
