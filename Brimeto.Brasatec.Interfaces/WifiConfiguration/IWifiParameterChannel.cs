using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IWifiParameterChannel : IWifiParameter
    {
        Channel Channel { get; set; }

        IEnumerable<ChannelRestriction> ChannelRestrictions { get; }

        bool IsSupported(Channel channel);

        IEnumerable<Channel> ListSupportedChannels();
    }
}
