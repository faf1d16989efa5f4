/*
 * Holds regulatory options for a wireless configuration: the selected country code, the set of
 * supported country codes, an indoor-only flag and two DFS flags. All five values come from the
 * constructor. After construction the country code and the three flags can be changed freely. The
 * supported set can only be read through ListSupportedCountryCode or queried through IsSupported.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
	/// <summary>
	/// <inheritdoc cref="IWifiParameterRestrictions"/>
	/// </summary>
    public class WifiParameterRestrictions : IWifiParameterRestrictions
    {
		/// <summary>
		/// Not readonly, but it is only written through the private SupportedCountryCodes setter,
		/// which the constructor alone calls.
		/// </summary>
		IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode> _supportedCountryCodes;
		Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode _countryCode;
		/// <summary>
		/// The two DFS flags are stored independently. Nothing here stops both, or neither, from
		/// being true.
		/// </summary>
		bool _useDFS60s;
		bool _useDFS600s;
		bool _indoorOnly;

		/// <summary>
		/// Create a new WifiParameterRestrictions instance.
		/// </summary>
		/// <param name="supportedCountryCodes"><see cref="ListSupportedCountryCode"/>.</param>
		/// <param name="countryCode"><see cref="CountryCode"/></param>
		/// <param name="indoorOnly"><see cref="IndoorOnly"/></param>
		/// <param name="useDfs60s"><see cref="UseDFS60s"/></param>
		/// <param name="useDfs600s"><see cref="UseDFS600s"/></param>
		public WifiParameterRestrictions(IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode> supportedCountryCodes, Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode countryCode, bool indoorOnly, bool useDfs60s, bool useDfs600s)
		{
			// None of the setters reads another field, so the order of these assignments has no
			// effect. The country code is not checked against the supported set.
			CountryCode = countryCode;
			SupportedCountryCodes = supportedCountryCodes;
			IndoorOnly = indoorOnly;
			UseDFS60s = useDfs60s;
			UseDFS600s = useDfs600s;
		}

		/// <inheritdoc cref="IWifiParameterRestrictions.Type"/>
		public WifiParameterType Type { get { return WifiParameterType.Restrictions; } }

		/// <summary>
		/// Has no access modifier, so it is private. It gives the constructor a setter without
		/// exposing one to callers.
		/// </summary>
		IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode> SupportedCountryCodes { get { return _supportedCountryCodes; } set { _supportedCountryCodes = value; } }

		/// <inheritdoc cref="IWifiParameterRestrictions.ListSupportedCountryCode"/>
		public IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode> ListSupportedCountryCode() { return _supportedCountryCodes; }

		/// <inheritdoc cref="IWifiParameterRestrictions.IsSupported"/>
		public bool IsSupported(Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode region)
		{
			// The stored sequence is enumerated on every call, so a lazily built sequence is
			// evaluated again each time. A null set makes Enumerable.Contains throw
			// ArgumentNullException.
			return _supportedCountryCodes.Contains(region);
		}

		/// <inheritdoc cref="IWifiParameterRestrictions.CountryCode"/>
		public Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode CountryCode { get { return _countryCode; } set { _countryCode = value; } }
		/// <inheritdoc cref="IWifiParameterRestrictions.UseDFS60s"/>
		public bool UseDFS60s { get { return _useDFS60s; } set { _useDFS60s = value; } }
		/// <inheritdoc cref="IWifiParameterRestrictions.UseDFS600s"/>
		public bool UseDFS600s { get { return _useDFS600s; } set { _useDFS600s = value; } }
		/// <inheritdoc cref="IWifiParameterRestrictions.IndoorOnly"/>
		public bool IndoorOnly { get { return _indoorOnly; } set { _indoorOnly = value; } }
	}
}
