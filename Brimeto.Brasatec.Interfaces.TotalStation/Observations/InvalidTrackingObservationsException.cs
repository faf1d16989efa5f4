using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Raised when the tracking observation is not valid.
    /// </summary>  
    public class InvalidTrackingObservationsException : BrasatecException
    {
        /// <summary>
        /// Unlike InvalidMeasurementException, the flags set here are not reflected in the message
        /// text.
        /// </summary>
        private IObservationContainer m_measurement;
        private bool m_isTiltOutOfRange;
        private bool m_isWrongTargetDistance;
        private bool m_isTargetLostOnMeasurement;
        private bool m_multipleReflectiveObjectsDetected;

        /// <summary>
        /// Initializes a new instance of the <see cref="InvalidTrackingObservationsException"/> class with a specified
        /// measurements of the target and the flags which are set.
        /// </summary>
        /// <param name="measurement">The measurements.</param>
        /// <param name="isTiltOutOfRange">Indicates whether the TiltOutOfRangeFlag is set.</param>
        /// <param name="isWrongTargetDistance">Indicates whether the WrongTargetDistanceFlag is set.</param>
        /// <param name="isTargetLostOnMeasurement">Indicates whether the TargetLostFlag is set.</param>
        /// <param name="multipleReflectiveObjectsDetected">Indicates whether the MultipleReflectiveObjectsDetectedFlag is set.</param>
        public InvalidTrackingObservationsException(IObservationContainer measurement, bool isTiltOutOfRange, 
            bool isWrongTargetDistance, bool isTargetLostOnMeasurement, bool multipleReflectiveObjectsDetected)
            :base("Measurement is not valid")
        {
            Measurement = measurement;
            IsTiltOutOfRange = isTiltOutOfRange;
            IsWrongTargetDistance = isWrongTargetDistance;
            // Target loss is a flag only this tracking exception carries; the standard deviation
            // flag found in InvalidMeasurementException is absent here.
            IsTargetLostOnMeasurement = isTargetLostOnMeasurement;
            MultipleReflectiveObjectsDetected = multipleReflectiveObjectsDetected;
        }
       
        /// <summary>
        /// The observations that were last taken while tracking. They are stored as passed, and may
        /// be null.
        /// </summary>
        public IObservationContainer Measurement
        {
            get { return m_measurement; }
            private set { m_measurement = value; }
        }

        /// <summary>
        /// Gets the value indicating whether TiltOutOfRange occurred during the tracking.
        /// </summary>
        public bool IsTiltOutOfRange
        {
            get { return m_isTiltOutOfRange; }
            private set { m_isTiltOutOfRange = value; }
        }

        /// <summary>
        /// Gets the value indicating whether an invalid target distance occurred during the tracking.
        /// </summary>
        public bool IsWrongTargetDistance
        {
            get { return m_isWrongTargetDistance; }
            private set { m_isWrongTargetDistance = value; }
        }

        /// <summary>
        /// Gets the value indicating whether the target is lost.
        /// </summary>
        public bool IsTargetLostOnMeasurement
        {
            get { return m_isTargetLostOnMeasurement; }
            private set { m_isTargetLostOnMeasurement = value; }
        }

        /// <summary>
        /// Gets the value indicating whether multiple reflective objects were detected during the tracking.
        /// </summary>
        public bool MultipleReflectiveObjectsDetected
        {
            get { return m_multipleReflectiveObjectsDetected; }
            private set { m_multipleReflectiveObjectsDetected = value; }
        }
    }
}
