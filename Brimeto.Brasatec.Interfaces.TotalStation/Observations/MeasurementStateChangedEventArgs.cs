using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecMeasurement.MeasurementStateChanged"/> event.
    /// </summary>
    public class MeasurementStateChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="MeasurementStateChangedEventArgs"/> class with a specified state of the measurements.
        /// </summary>
        /// <param name="measurementstate">state of the total stations measurements</param>
        public MeasurementStateChangedEventArgs(MeasurementState measurementstate)
        {
            // Stored as given; any MeasurementState value is accepted.
            MeasurementState = measurementstate;
        }

        /// <summary>
        /// Gets or sets the state of the total station's measurement.
        /// </summary>
        /// <value>The state of the measurement of the total station.</value>
        public MeasurementState MeasurementState { get; private set; }
    }
}
