using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS
{
    public interface IRadioConfigurationTS
    {
        int Channel { get; set; }

        int ChannelMaximum { get; }

        int ChannelMinimum { get; }

        RadioMode Mode { get; }

        int NetworkId { get; set; }

        int NetworkIdMaximum { get; }

        int NetworkIdMinimum { get; }
    }
}
