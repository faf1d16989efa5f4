using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Direction observation accuracy in BRASATEC units
    /// </summary>
    public class AngleAccuracyObservation : Brasatec.IAngleAccuracyObservation
    {
        /// <summary>
        /// Backing fields are written only in the constructor through the private setters, so an
        /// instance never changes after construction.
        /// </summary>
        private double _horizontalAngleAccuracy;
        private double _verticalAngleAccuracy;

        /// <summary>
        /// Constructor for instantiating an angle accuracy observation
        /// </summary>
        /// <param name="haAccuracy">Horizontal angle accuracy observation</param>
        /// <param name="vaAccuracy">Vertical angle accuracy observation</param>
        public AngleAccuracyObservation(Double haAccuracy, Double vaAccuracy)
        {
            // Values are stored as given, with no range or NaN check, so negative or NaN
            // accuracies pass through unchanged.
            HorizontalAngleAccuracy = haAccuracy;
            VerticalAngleAccuracy = vaAccuracy;
        }

        /// <summary>Gets the measured horizontal angle accuracy</summary>
        public double HorizontalAngleAccuracy
        {
            get { return _horizontalAngleAccuracy; }
            private set { _horizontalAngleAccuracy = value; }
        }

        /// <summary>Gets the measured vertical angle accuracy in BRASATEC units</summary>
        public double VerticalAngleAccuracy
        {
            get { return _verticalAngleAccuracy; }
            private set { _verticalAngleAccuracy = value; }
        }

    }

}
