/*
 * Exposes an instrument's WiFi settings through the configuration base class, with capability
 * checks on the instrument deciding what is offered. The public CreateWifiParameter accepts only
 * the types that ListSupportedWifiParameterTypes yields, which is Channel at most. GetWifiSettings
 * instead calls the internal factory directly, so it can build SSID, encryption and channel
 * parameters from the instrument's network info and channel range. SetWifiSettings writes back
 * only the access point channel and keeps the instrument's frequency and channel list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Core.CoreCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.Driver.XNPCommon.Implementation
{
    /// <summary>
    /// Implements the WiFi configuration functionality.
    /// </summary>
    internal class BrasatecWifiConfiguration : BrasatecWifiConfigurationBase
    {
        private readonly WelvotroInstrument _instrument;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="instrument">instrument</param>
        public BrasatecWifiConfiguration(WelvotroInstrument instrument)
        {
            _instrument = instrument;
        }

        /// <summary>
        /// Lists all supported wifi parameter type that can be set.
        /// </summary>
        public override IEnumerable<WifiParameterType> ListSupportedWifiParameterTypes()
        {
            // Without this capability the sequence is empty, so CreateWifiParameter rejects every
            // type, including Channel.
            if (!_instrument.Supports(CapabilityId.MainWifiApSetChannel))
            {
                yield break;
            }

            yield return WifiParameterType.Channel;
        }

        /// <summary>
        /// Skips the support check, which lets GetWifiSettings build SSID and Encryption parameters
        /// even though they are never listed as supported.
        /// </summary>
        internal IWifiParameter CreateWifiParameterInternal(WifiParameterType parameterType)
        {
            if (parameterType == WifiParameterType.SSID)
            {
                return new WifiParameterSSID(string.Empty);
            }
            if (parameterType == WifiParameterType.Encryption)
            {
                // The list is filled in the order None, Wep, Wpa2, so FirstOrDefault makes the
                // first supported mode the default. With no capabilities the list is empty and the
                // default is the enum's default value.
                var encryptionTypes = new List<EncryptionType>();

                if (_instrument.Supports(CapabilityId.MainWiFi))
                {
                    encryptionTypes.Add(EncryptionType.None);
                }

                if (_instrument.Supports(CapabilityId.MainWifiAp))
                {
                    encryptionTypes.Add(EncryptionType.Wep);
                }

                if (_instrument.Supports(CapabilityId.MainWifiApWpa2))
                {
                    encryptionTypes.Add(EncryptionType.Wpa2);
                }

                return new WifiParameterEncryption(encryptionTypes, encryptionTypes.FirstOrDefault(), string.Empty, false);
            }

            if (parameterType != WifiParameterType.Channel)
            {
                throw new NotSupportedException("The given parameter type is not supported");
            }

            var channels = new List<int>();
            var channelRange = _instrument.GetChannelRange();

            // Each channel from the instrument's range is cast to int and then mapped back to a
            // Channel value. Channel11 is used as the initial selection, with no restrictions.
            channelRange.Channels.ToList().ForEach(x => channels.Add((int)x));

            return new WifiParameterChannel(channels.Select(ChannelHelper.Map), Channel.Channel11, new List<ChannelRestriction>());
        }

        public override IWifiParameter CreateWifiParameter(WifiParameterType parameterType)
        {
            // The iterator is re-run on each call, so the capability is checked fresh every time.
            if (!ListSupportedWifiParameterTypes().Contains(parameterType))
            {
                throw new NotSupportedException("The given parameter type is not supported");
            }

            return CreateWifiParameterInternal(parameterType);
        }

        /// <summary>
        /// Set the instrument wifi settings.
        /// </summary>
        public override void SetWifiSettings(WifiSettings settings)
        {
            if (settings == null)
            {
                throw new ArgumentNullException("settings");
            }

            // The null check runs first, so a null argument still throws on instruments without
            // this capability; otherwise the call does nothing.
            if (!_instrument.Supports(CapabilityId.MainWifiApSetChannel))
            {
                return;
            }

            int channel;

            var channelRange = _instrument.GetChannelRange();

            // SingleOrDefault throws if the settings hold more than one channel parameter.
            var channelParameter = settings.Parameters.OfType<IWifiParameterChannel>().SingleOrDefault();

            if (channelParameter == null)
            {
                // With no channel parameter, the current server channel is reused, so
                // SetChannelRange writes back the values already on the instrument.
                channel = (int)channelRange.ServerChannel;
            }
            else
            {
                channel = ChannelHelper.Map(channelParameter.Channel);
            }

            // The frequency and the channel list are passed back unchanged; only the server
            // channel can differ.
            _instrument.SetChannelRange(channel, channelRange.Frequency, channelRange.Channels.Select(c => (int)c));
        }

        public override WifiSettings GetWifiSettings()
        {
            string ssId;
            string key;

            var settings = new WifiSettings();
            _instrument.GetNetworkInfo(out ssId, out key);

            settings.Parameters.Add(new WifiParameterSSID(ssId));

            var encryptParameter = CreateWifiParameterInternal(WifiParameterType.Encryption) as WifiParameterEncryption;

            if (encryptParameter != null)
            {
                // The checks below start from None with an empty key and override it in turn, so
                // the last supported mode wins. For example, with both MainWifiAp and
                // MainWifiApWpa2 the result is Wpa2 with the network key. The key is filled in
                // only for an encrypted mode.
                encryptParameter.Encryption = EncryptionType.None;
                encryptParameter.Key = string.Empty;

                if (_instrument.Supports(CapabilityId.MainWifiAp))
                {
                    encryptParameter.Encryption = EncryptionType.Wep;
                    encryptParameter.Key = key;
                }

                if (_instrument.Supports(CapabilityId.MainWifiApWpa2))
                {
                    encryptParameter.Encryption = EncryptionType.Wpa2;
                    encryptParameter.Key = key;
                }

                settings.Parameters.Add(encryptParameter);

            }

            var channelParameter = CreateWifiParameterInternal(WifiParameterType.Channel) as WifiParameterChannel;

            if (channelParameter != null)
            {
                var channelRange = _instrument.GetChannelRange();

                // The factory's default selection is replaced with the instrument's current server
                // channel.
                channelParameter.Channel = ChannelHelper.Map((int)channelRange.ServerChannel);

                settings.Parameters.Add(channelParameter);
            }

            return settings;
        }
    }
}
