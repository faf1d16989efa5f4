using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    /// <summary>
    ///     Provides data for the <see cref="IBrasatecServoFocusAdvanced.FocusDistanceChanged"/> event.
    /// </summary>
    public class ServoFocusChangedEventArgs : EventArgs
    {
        /// <summary>
        ///     Create the object with the given focus distance.
        /// </summary>
        /// <param name="focusDistance">The focus distance in meter.</param>
        public ServoFocusChangedEventArgs(double focusDistance)
        {
            // The value is kept as given, in meters, with no check for negative or non-finite
            // input.
            FocusDistance = focusDistance;
        }

        /// <summary>Gets the current focus distance on the instrument.</summary>
        public double FocusDistance { get; private set; }
    }
}
