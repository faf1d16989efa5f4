using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Raised when the measurement is not valid.
    /// </summary>  
    public class InvalidMeasurementException : BrasatecException
    {
        /// <summary>
        /// Each flag is set once in the constructor and only read afterwards.
        /// </summary>
        private bool m_isTiltOutOfRange;
        private bool m_isStdDevNotReached;
        private bool m_isWrongTargetDistance;
        private bool m_multipleReflectiveObjectsDetected;
        private IObservationContainer m_measurement;

        /// <summary>
        /// Initializes a new <see cref="InvalidMeasurementException"/> 
        /// </summary>
        /// <param name="measurement">The measurements.</param>
        /// <param name="isTiltOutOfRange">Indicates whether the TiltOutOfRangeFlag is set.</param>
        /// <param name="isStdDevNotReached">Indicates whether the StdDevNotReachedFlag is set.</param>
        /// <param name="isWrongTargetDistance">Indicates whether the WrongTargetDistanceFlag is set.</param>
        /// <param name="multipleReflectiveObjectsDetected">Indicates whether the MultipleReflectiveObjectsDetectedFlag is set.</param>   
        public InvalidMeasurementException(IObservationContainer measurement, bool isTiltOutOfRange, bool isStdDevNotReached, 
            bool isWrongTargetDistance, bool multipleReflectiveObjectsDetected) 
            : base(String.Format("Measurement is not valid ({0})", GetErrorDescription(isTiltOutOfRange, 
                isStdDevNotReached, isWrongTargetDistance, multipleReflectiveObjectsDetected)))
        {
            // Must run after the base constructor, because the message is built only from the
            // arguments and not from these properties.
            Measurement = measurement;
            IsTiltOutOfRange = isTiltOutOfRange;
            IsStdDevNotReached = isStdDevNotReached;
            IsWrongTargetDistance = isWrongTargetDistance;
            MultipleReflectiveObjectsDetected = multipleReflectiveObjectsDetected;
        }

        /// <summary>
        /// Builds the text shown inside the parentheses of the message, listing only the flags that
        /// are set, in a fixed order.
        /// </summary>
        private static string GetErrorDescription(bool isTiltOutOfRange, bool isStdDevNotReached, 
            bool isWrongTargetDistance, bool multipleReflectiveObjectsDetected)
        {
            var reasons = new List<String>();
            if (isTiltOutOfRange) 
            { reasons.Add("Tilt is out of range"); }
            if (isStdDevNotReached) 
            { reasons.Add("Standard deviation is not reached"); }
            if (isWrongTargetDistance) 
            { reasons.Add("Wrong target distance"); }
            if (multipleReflectiveObjectsDetected)
            { reasons.Add("Multiple reflective objects detected"); }
            // Joined with ";" and no space. For example, tilt and wrong distance give "Tilt is out
            // of range;Wrong target distance". With no flags set the result is empty, giving
            // "Measurement is not valid ()".
            return string.Join(";", reasons.ToArray());
        }
       
        /// <summary>
        /// Gets the value indicating whether TiltOutOfRange occurred during the measurements.
        /// </summary>
        public bool IsTiltOutOfRange
        {
            get { return m_isTiltOutOfRange; }
            private set { m_isTiltOutOfRange = value; }
        }

        /// <summary>
        /// Gets the value indicating whether the max allowable standard deviation was reached during the measurements.
        /// </summary>
        public bool IsStdDevNotReached
        {
            get { return m_isStdDevNotReached; }
            private set { m_isStdDevNotReached =value; }
        }

        /// <summary>
        /// Gets the value indicating whether an invalid target distance occurred during the measurements.
        /// </summary>
        public bool IsWrongTargetDistance
        {
            get { return m_isWrongTargetDistance; }
            private set { m_isWrongTargetDistance = value; }
        }

        /// <summary>
        /// Gets the value indicating whether multiple reflective objects were detected during the measurements.
        /// </summary>
        public bool MultipleReflectiveObjectsDetected
        {
            get { return m_multipleReflectiveObjectsDetected; }
            private set { m_multipleReflectiveObjectsDetected = value; }
        }

        /// <summary>
        /// Gets the last measurements.
        /// </summary>
        public IObservationContainer Measurement
        {
            get { return m_measurement; }
            private set { m_measurement = value; }
        }
    }
}
