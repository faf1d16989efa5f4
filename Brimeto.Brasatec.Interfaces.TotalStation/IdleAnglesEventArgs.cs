using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    /// <summary>Provides data for the <see cref="IBrasatecIdleAngles.IdleAnglesChanged" /> event.</summary>
    /// <remarks>The events will not be raised on every instrument 360? so that the round overlap on 0 can be detected.
    /// (Round overlap will also be detected, if the IdleAngle event is not occuring in every cycle.)
    /// Therefore it may happen that less then 360 events will occur.
    /// </remarks>
    public class IdleAnglesEventArgs : System.EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="IdleAnglesEventArgs"/> class.
        /// </summary>
        /// <param name="angles">The angles.</param>
        public IdleAnglesEventArgs(Brimeto.Brasatec.SphericalAngles angles)
        {
            // The angles are stored as passed; no range check is made here, so consumers must
            // handle the wrap across 0 themselves and cannot assume one event per degree.
            Angles = angles;
        }

        /// <summary>
        /// Gets the angles.
        /// </summary>
        /// <value>The angles.</value>
        public Brimeto.Brasatec.SphericalAngles Angles { get; private set; }
    }
}
