/*
 * Converts between the Channel enum and plain channel numbers, and lists the channels in fixed
 * sets. From enum to number, the member's name is parsed; from number to enum, only the listed
 * numbers are accepted. The two directions agree for each member listed here. The list methods use
 * the same members: 2.4 GHz channels 1 to 11, then the 5 GHz channels.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
  public static class ChannelHelper
  {
    /// <summary>
    /// Relies on each member being named "Channel" plus its number. For example, Channel.Channel36
    /// becomes "Channel36", then "36" after the replace, and parses to 36. A member named any other
    /// way makes int.Parse throw FormatException.
    /// </summary>
    public static int Map(Channel channel)
    {
      return int.Parse(channel.ToString().Replace("Channel", ""));
    }

    public static Channel Map(int channel)
    {
      // Only these numbers map; anything else, such as 0, 12 or 37, falls through to the exception
      // below.
      switch (channel)
      {
        case 1: return Channel.Channel1;
        case 2: return Channel.Channel2;
        case 3: return Channel.Channel3;
        case 4: return Channel.Channel4;
        case 5: return Channel.Channel5;
        case 6: return Channel.Channel6;
        case 7: return Channel.Channel7;
        case 8: return Channel.Channel8;
        case 9: return Channel.Channel9;
        case 10: return Channel.Channel10;
        case 11: return Channel.Channel11;
        case 36: return Channel.Channel36;
        case 40: return Channel.Channel40;
        case 44: return Channel.Channel44;
        case 48: return Channel.Channel48;
        case 52: return Channel.Channel52;
        case 56: return Channel.Channel56;
        case 60: return Channel.Channel60;
        case 64: return Channel.Channel64;
        case 100: return Channel.Channel100;
        case 104: return Channel.Channel104;
        case 108: return Channel.Channel108;
        case 112: return Channel.Channel112;
        case 116: return Channel.Channel116;
        case 120: return Channel.Channel120;
        case 124: return Channel.Channel124;
        case 128: return Channel.Channel128;
        case 132: return Channel.Channel132;
        case 136: return Channel.Channel136;
        case 140: return Channel.Channel140;
        case 149: return Channel.Channel149;
        case 153: return Channel.Channel153;
        case 157: return Channel.Channel157;
        case 161: return Channel.Channel161;
        case 165: return Channel.Channel165;
      }
      // The parameter name is passed so the exception names the argument that was out of range.
      throw new ArgumentOutOfRangeException("channel");
    }

    public static IEnumerable<Channel> Map(IEnumerable<int> channelRangeChannels)
    {
      // Select binds to the int overload of Map and stays lazy. A number that does not map throws
      // only when the result is enumerated, not when this method is called.
      return channelRangeChannels.Select(Map);
    }

    public static IEnumerable<Channel> All()
    {
      // Materialised into a list so callers get the 11 channels of 2.4 GHz followed by the 24 of 5
      // GHz, 35 in all, in that order.
      var allChannels = new List<Channel>();
      // AddRange enumerates each iterator at once, so All returns a finished list. Each call
      // builds a new list.
      allChannels.AddRange(TwoPointFourGhz());
      allChannels.AddRange(FiveGhz());
      return allChannels;
    }

    /// <summary>
    /// An iterator: every enumeration yields the same eleven members again in ascending order, and
    /// no list is stored.
    /// </summary>
    public static IEnumerable<Channel> TwoPointFourGhz()
    {
      yield return Channel.Channel1;
      yield return Channel.Channel2;
      yield return Channel.Channel3;
      yield return Channel.Channel4;
      yield return Channel.Channel5;
      yield return Channel.Channel6;
      yield return Channel.Channel7;
      yield return Channel.Channel8;
      yield return Channel.Channel9;
      yield return Channel.Channel10;
      yield return Channel.Channel11;
    }

    /// <summary>
    /// Starts at 36, the lowest 5 GHz channel.
    /// </summary>
    public static IEnumerable<Channel> FiveGhz()
    {
      yield return Channel.Channel36;
      yield return Channel.Channel40;
      yield return Channel.Channel44;
      yield return Channel.Channel48;
      yield return Channel.Channel52;
      yield return Channel.Channel56;
      yield return Channel.Channel60;
      yield return Channel.Channel64;
      yield return Channel.Channel100;
      yield return Channel.Channel104;
      yield return Channel.Channel108;
      yield return Channel.Channel112;
      yield return Channel.Channel116;
      yield return Channel.Channel120;
      yield return Channel.Channel124;
      yield return Channel.Channel128;
      yield return Channel.Channel132;
      yield return Channel.Channel136;
      yield return Channel.Channel140;
      yield return Channel.Channel149;
      yield return Channel.Channel153;
      yield return Channel.Channel157;
      yield return Channel.Channel161;
      yield return Channel.Channel165;
    }
  }
}
