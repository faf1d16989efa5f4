using System.Globalization;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Default implementation of an <see cref="IRadioChannel"/>
    /// </summary>
    public class RadioChannel : IRadioChannel
    {
        private int _id;
        private double _frequency;
        private bool _inUse;

        /// <summary>
        /// Initializes a new instance of the <see cref="RadioChannel"/> class.
        /// </summary>
        public RadioChannel(int id, double frequency, bool inUse)
        {
            // Id and Frequency have private setters, so a channel's identity is fixed at
            // construction and only InUse can change later.
            Id = id;
            Frequency = frequency;
            InUse = inUse;
        }

        /// <summary>
        /// Gets the channel ID.
        /// </summary>
        /// <value>The id.</value>
        public int Id
        {
            get => _id;

            private set => _id = value;
        }

        /// <summary>
        /// Gets the frequency. In Mhz
        /// </summary>
        /// <value>The frequency.</value>
        public double Frequency
        {
            get => _frequency;

            private set => _frequency = value;
        }

        /// <summary>
        /// Gets a value indicating whether this instance is in use.
        /// </summary>
        /// <value><c>true</c> if this instance is in use; otherwise, <c>false</c>.</value>
        public bool InUse
        {
            get => _inUse;
            set => _inUse = value;
        }

        /// <summary>
        /// The user friendly name of the channel.
        /// </summary>
        public override string ToString()
        {
            // The current culture formats the frequency, so for example 438.125 appears as
            // "438,125" under a locale that uses a decimal comma.
            return string.Format(CultureInfo.CurrentCulture, "No. {0} / {1} Mhz", Id, Frequency);
        }
    }
}
