/*
 * Groups radio settings: a channel and a network id, each paired with a minimum and a maximum,
 * plus a constant name and the RadioCommon type tag. Every value is a plain int that defaults to
 * 0.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterRadioCommonSettings : IConnectionParameterRadioCommonSettings
    {
        public string Name
        {
            get { return "Radio Common Settings"; }
        }

        private int _Channel;
        /// <summary>
        /// Nothing compares this value with ChannelMinimum or ChannelMaximum. Any int is stored as
        /// given.
        /// </summary>
        public virtual int Channel
        {
            get { return _Channel; }
            set { _Channel = value; }
        }

        private int _ChannelMaximum;
        public int ChannelMaximum
        {
            get { return _ChannelMaximum; }
            set { _ChannelMaximum = value; }
        }

        private int _ChannelMinimum;
        public int ChannelMinimum
        {
            get { return _ChannelMinimum; }
            set { _ChannelMinimum = value; }
        }

        private int _NetworkId;
        /// <summary>
        /// Like Channel, nothing checks this against NetworkIdMinimum and NetworkIdMaximum. Only
        /// this property and Channel are virtual.
        /// </summary>
        public virtual int NetworkId
        {
            get { return _NetworkId; }
            set { _NetworkId = value; }
        }

        private int _NetworkIdMinimum;
        public int NetworkIdMinimum
        {
            get { return _NetworkIdMinimum; }
            set { _NetworkIdMinimum = value; }
        }

        private int _NetworkIdMaximum;
        public int NetworkIdMaximum
        {
            get { return _NetworkIdMaximum; }
            set { _NetworkIdMaximum = value; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.RadioCommon; }
        }
    }
}
