using System;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced
{
    /// <summary>
    /// IServoFocusAdvanced parameter for setting focus distance in meters.
    /// </summary>
    public class ServoFocusDistanceMeters : IServoFocusAdvancedParameterDistanceMeters
    {
        /// <summary>
        /// Backing field for DistanceMeters.
        /// </summary>
        private double _distanceMeters;

        /// <summary>
        /// Initializes a new instance of the ServoFocusDistanceMeters class.
        /// </summary>
        /// <param name="distanceMeters">Focus distance value in meters.</param>
        public ServoFocusDistanceMeters(double distanceMeters)
        {
            // Stored as given in meters; no range or sign check is applied.
            _distanceMeters = distanceMeters;
        }

        /// <summary>
        /// Gets IServoFocusAdvanced parameter type.
        /// </summary>
        public Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.ServoFocusParameterType Type
        {
            // Fixed type, so a consumer can cast by this value to
            // IServoFocusAdvancedParameterDistanceMeters.
            get { return ServoFocusParameterType.FocusDistanceMeters; }
        }

        #region IServoFocusAdvancedParameterDistanceMeters Members

        /// <summary>
        /// Gets or sets distance in IServoFocusAdvanced [m].
        /// </summary>
        public virtual double DistanceMeters
        {
            get
            {
                return _distanceMeters;
            }
            set
            {
                // Any double is accepted, including negative values or NaN.
                _distanceMeters = value;
            }
    }
        #endregion
    }
}
