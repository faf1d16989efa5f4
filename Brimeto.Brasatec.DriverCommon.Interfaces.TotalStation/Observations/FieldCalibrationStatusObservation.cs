namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Indicates the status of the field calibration.
    /// </summary>
    public class FieldCalibrationStatusObservation : Brasatec.IFieldCalibrationStatusObservation
    {
        /// <summary>
        /// Set only in the constructor, so the reported status is fixed for this observation.
        /// </summary>
        private Brasatec.FieldCalibrationStatus _fieldCalibrationStatus;

        /// <summary>
        /// Constructor for instantiating a field calibration status observation
        /// </summary>
        /// <param name="fieldCalibrationStatus">The status of the last performed field calibration</param>
        public FieldCalibrationStatusObservation(Brasatec.FieldCalibrationStatus fieldCalibrationStatus)
        {
            // Any value of the enum type, including undefined numeric values, is stored without a
            // check.
            FieldCalibrationStatus = fieldCalibrationStatus;
        }

        /// <summary>
        /// Gets the status of the field calibration.
        /// </summary>
        public Brasatec.FieldCalibrationStatus FieldCalibrationStatus
        {
            get { return _fieldCalibrationStatus; }
            private set { _fieldCalibrationStatus = value; }
        }
    }
}
