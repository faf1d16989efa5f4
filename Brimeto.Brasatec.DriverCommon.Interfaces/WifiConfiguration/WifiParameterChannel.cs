/*
 * Holds a channel parameter: the channel currently chosen, its restrictions, and the set of
 * channels the device accepts. The supported set is fixed when the object is built. The chosen
 * channel and the restrictions can be replaced later.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
  public class WifiParameterChannel : IWifiParameterChannel
  {
    readonly IEnumerable<Channel> m_SupportedChannels;
    
    public WifiParameterChannel(IEnumerable<Channel> supportedChannels, Channel channel, IEnumerable<ChannelRestriction> restrictions)
    {
      // Keeps the caller's sequence as given, not a copy. A lazy sequence is therefore enumerated
      // again by each IsSupported call.
      m_SupportedChannels = supportedChannels;
      Channel = channel;
      ChannelRestrictions = restrictions;
    }
    
    public WifiParameterType Type {
      get { return WifiParameterType.Channel; }
    }

    public IEnumerable<Channel> ListSupportedChannels()
    {
      return m_SupportedChannels;
    }

    public bool IsSupported(Channel channel)
    {
      // Checks only membership in the supported set. The Channel setter does not consult it.
      return ListSupportedChannels().Contains(channel);
    }

    public Channel Channel { get; set; }
	public IEnumerable<ChannelRestriction> ChannelRestrictions {get; set; }
  }
}
