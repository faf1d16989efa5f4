using System;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.RadioConfigurationTS
{
    /// <summary>
    /// Simple radio configuration class that can be used for radio configuration.
    /// </summary>
    public class RadioConfiguration : IRadioConfigurationTS
    {
        #region Private members

        /// <summary>
        /// Channel.
        /// </summary>
        private int _channel;

        /// <summary>
        /// NetworkId
        /// </summary>
        private int _networkId;

        /// <summary>
        /// Radio mode
        /// </summary>
        private RadioMode _mode;

        /// <summary>
        /// Channel minimum
        /// </summary>
        private int _channelMinimum;

        /// <summary>
        /// Channel maximum
        /// </summary>
        private int _channelMaximum;

        /// <summary>
        /// Network id minimum
        /// </summary>
        private int _networkIdMinimum;

        /// <summary>
        /// Network id maximum
        /// </summary>
        private int _networkIdMaximum;

        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="RadioConfiguration"/> class.
        /// </summary>
        /// <param name="mode">The mode.</param>
        /// <param name="channelMin">The channel min.</param>
        /// <param name="channelMax">The channel max.</param>
        /// <param name="networkMin">The network min.</param>
        /// <param name="networkMax">The network max.</param>
        /// <param name="channel">The channel.</param>
        /// <param name="networkId">The network Id.</param>
        public RadioConfiguration(RadioMode mode, int channelMin, int channelMax, int networkMin, int networkMax,
            int channel, int networkId)
        {
            Mode = mode;
            // The bounds are stored before the values, though the constructor does not check the
            // values against them.
            ChannelMinimum = channelMin;
            ChannelMaximum = channelMax;
            NetworkIdMinimum = networkMin;
            NetworkIdMaximum = networkMax;
            // Writing the fields directly skips the range checks in the Channel and NetworkId
            // setters, so a value outside the bounds is accepted here.
            this._channel = channel;
            this._networkId = networkId;
        }

        /// <summary>
        /// Returns what mode these parameters are set for
        /// </summary>
        public RadioMode Mode
        {
            get { return _mode; }
            private set { _mode = value; }
        }

        /// <summary>
        /// Returns the minimum channel the radio is allowed to be set to
        /// </summary>
        public int ChannelMinimum
        {
            get { return _channelMinimum; }
            // Bounds can only be set in the constructor, so the range used by the setters is fixed
            // for the life of the instance.
            private set { _channelMinimum = value; }
        }

        /// <summary>
        /// Returns the maximum channel the radio is allowed to be set to
        /// </summary>
        public int ChannelMaximum
        {
            get { return _channelMaximum; }
            private set { _channelMaximum = value; }
        }

        /// <summary>
        /// Returns the minimum network id the radio is allowed to be set to
        /// </summary>
        public int NetworkIdMinimum
        {
            get { return _networkIdMinimum; }
            private set { _networkIdMinimum = value; }
        }

        /// <summary>
        /// Returns the maximum network id the radio is allowed to be set to
        /// </summary>
        public int NetworkIdMaximum
        {
            get { return _networkIdMaximum; }
            private set { _networkIdMaximum = value; }
        }

        /// <summary>
        /// The channel.
        /// </summary>
        public virtual int Channel
        {
            get { return _channel; }
            set
            {
                // Both bounds are inclusive: with minimum 1 and maximum 16, both 1 and 16 are
                // accepted and 17 throws.
                if (value < ChannelMinimum || value > ChannelMaximum)
                {
                    // The message includes the rejected value, which helps trace bad input from
                    // callers.
                    throw new ArgumentOutOfRangeException("value", string.Format("Channel must be between {0} and {1}; observed: {2}", ChannelMinimum, ChannelMaximum, value));
                }
                _channel = value;
            }
        }

        /// <summary>
        /// The network Id.
        /// </summary>
        public virtual int NetworkId
        {
            get { return _networkId; }
            set
            {
                // Inclusive range check like Channel; the field is left unchanged when this
                // throws.
                if (value < NetworkIdMinimum || value > NetworkIdMaximum)
                {
                    // Unlike the channel message, this one does not include the rejected value.
                    throw new ArgumentOutOfRangeException("value", string.Format("NetworkId must be between {0} and {1}.",
                        NetworkIdMinimum, NetworkIdMaximum));
                }
                _networkId = value;
            }
        }
    }
}
