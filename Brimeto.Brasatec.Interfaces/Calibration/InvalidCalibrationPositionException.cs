namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// The target is not in a position the calibration can use: the vertical angle or the
    /// distance measured to it is out of the allowed range. CanIgnore tells whether running the
    /// step again with the ignore-warning parameter may pass.
    /// </summary>
    public class InvalidCalibrationPositionException : CalibrationException
    {
        /// <param name="verticalAngle">The vertical angle measured to the target.</param>
        /// <param name="distance">The slope distance measured to the target.</param>
        /// <param name="verticalAngleInvalid">The vertical angle is out of range.</param>
        /// <param name="distanceInvalid">The distance is out of range.</param>
        /// <param name="otherCheck1Failed">A further position check failed (no driver sets it).</param>
        /// <param name="otherCheck2Failed">A further position check failed (no driver sets it).</param>
        /// <param name="canIgnore">The position may be accepted by ignoring the warning.</param>
        public InvalidCalibrationPositionException(double verticalAngle, double distance, bool verticalAngleInvalid, bool distanceInvalid, bool otherCheck1Failed, bool otherCheck2Failed, bool canIgnore)
            : base(string.Format("Invalid calibration position (vertical angle {0}, distance {1}).", verticalAngle, distance))
        {
            VerticalAngle = verticalAngle;
            Distance = distance;
            VerticalAngleInvalid = verticalAngleInvalid;
            DistanceInvalid = distanceInvalid;
            OtherCheck1Failed = otherCheck1Failed;
            OtherCheck2Failed = otherCheck2Failed;
            CanIgnore = canIgnore;
        }

        public double VerticalAngle { get; private set; }

        public double Distance { get; private set; }

        public bool VerticalAngleInvalid { get; private set; }

        public bool DistanceInvalid { get; private set; }

        public bool OtherCheck1Failed { get; private set; }

        public bool OtherCheck2Failed { get; private set; }

        public bool CanIgnore { get; private set; }
    }
}
