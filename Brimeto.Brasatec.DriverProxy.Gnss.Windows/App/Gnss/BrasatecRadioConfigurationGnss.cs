/*
 * Adapts a GNSS receiver's radio settings to proxy objects. Each class holds an
 * IRadioConfigurationGnssProxy and reaches the sensitivity, scrambler and forward error correction
 * features through static IRadioConfigurationGnssProxy accessors on every access, without caching
 * values. The nested SensitivityModeMap translates sensitivity values in both directions between
 * RadioSensitivityMode and RadioSensitivityModeProxy.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace App.Gnss
{
	/// <summary>
	/// Base for the proxy-backed radio configurations. It keeps the radio protocol in
	/// RadioConfigurationBase and the proxy in ProxyObject, which IProxyObjectHolder exposes to
	/// code that needs the underlying proxy.
	/// </summary>
	internal class RadioConfigurationWrapper : RadioConfigurationBase, IProxyObjectHolder<IRadioConfigurationGnssProxy>
	{
		protected RadioConfigurationWrapper(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol)
: base(radioProtocol)
		{
			ProxyObject = proxyObject;
		}

		public IRadioConfigurationGnssProxy ProxyObject { get; private set; }

		public void UpdateFromProxy()
		{
        }
	}

	internal class PacificCrestRadioConfiguration : BrimetoRadioConfiguration,
		IRadioConfigurationPacificCrest,
		IRadioConfigurationBrimeto,
		IRadioConfigurationOutputPower,
		IRadioConfigurationGnss,
		IRadioConfigurationAirLinkSpeed,
		IRadioConfigurationScrambler,
		IRadioConfigurationForwardErrorCorrection,
		IRadioConfigurationSensitivity
	{
		public PacificCrestRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol)
: base(proxyObject, radioProtocol)
		{
		}

		/// <summary>
		/// Returns an empty sequence when the proxy has no sensitivity feature. Otherwise the
		/// proxy's list is fetched now, and each entry is translated through SensitivityModeMap
		/// only as the result is enumerated.
		/// </summary>
		public IEnumerable<RadioSensitivityMode> ListSupportedSensitivityModes()
		{
			var sensitivityProxy = IRadioConfigurationGnssProxy.getSensitivity(ProxyObject);
			if (sensitivityProxy == null)
				return Enumerable.Empty<RadioSensitivityMode>();

			var proxyModes = sensitivityProxy.listSupportedSensitivityModes();
			return proxyModes.Select(x => SensitivityModeMap.Map.MapValueToKey(x));
		}

		/// <summary>
		/// Rebuilds the supported list from the proxy on each call and searches it, so the answer
		/// follows the device's current report.
		/// </summary>
		public bool IsSupported(RadioSensitivityMode sensitivity)
		{
			return ListSupportedSensitivityModes().Contains(sensitivity);
		}

		/// <summary>
		/// Unlike the mode list, both accessors throw NotSupportedException when the proxy has no
		/// sensitivity feature.
		/// </summary>
		public RadioSensitivityMode Sensitivity
		{
			get
			{
				var sensitivityMode = IRadioConfigurationGnssProxy.getSensitivity(ProxyObject);
				if (sensitivityMode == null)
					throw new NotSupportedException();

				return SensitivityModeMap.Map.MapValueToKey(sensitivityMode.getSensitivity());
			}
			set
			{
				var sensitivityMode = IRadioConfigurationGnssProxy.getSensitivity(ProxyObject);
				if (sensitivityMode == null)
					throw new NotSupportedException();

				// Example: assigning RS_Medium passes RadioSensitivityModeProxy.RS_Medium to the
				// proxy, and the getter applies the reverse lookup.
				sensitivityMode.setSensitivity(SensitivityModeMap.Map.MapKeyToValue(value));
			}
		}

		/// <summary>
		/// Each access fetches the scrambler feature from the proxy anew; ErrorCorrectionOn works
		/// the same way with the forward error correction feature.
		/// </summary>
		public bool ScramblerOn
		{
			get { return IRadioConfigurationGnssProxy.getScrambler(ProxyObject).getScramblerOn(); }
			set { IRadioConfigurationGnssProxy.getScrambler(ProxyObject).setScramblerOn(value); }
		}

		public bool ErrorCorrectionOn
		{
			get { return IRadioConfigurationGnssProxy.getForwardErrorCorrection(ProxyObject).getErrorCorrectionOn(); }
			set { IRadioConfigurationGnssProxy.getForwardErrorCorrection(ProxyObject).setErrorCorrectionOn(value); }
		}


		/// <summary>
		/// Two-way table between the four sensitivity levels and the proxy's levels. Writes look it
		/// up by key, while reads and the supported-mode list look it up by value.
		/// </summary>
		internal class SensitivityModeMap : MappingTable<SensitivityModeMap, RadioSensitivityMode, RadioSensitivityModeProxy>
		{
			protected override void Fill()
			{
				Add(RadioSensitivityMode.RS_High, RadioSensitivityModeProxy.RS_High);
				Add(RadioSensitivityMode.RS_Medium, RadioSensitivityModeProxy.RS_Medium);
				Add(RadioSensitivityMode.RS_Low, RadioSensitivityModeProxy.RS_Low);
				Add(RadioSensitivityMode.RS_Off, RadioSensitivityModeProxy.RS_Off);
			}
		}
	}

	/// <summary>
	/// Adds no members of its own, so every interface listed here is satisfied by what it inherits
	/// from TransparentRadioConfiguration.
	/// </summary>
	internal class RadioConfigurationSatel : TransparentRadioConfiguration
,
		IRadioConfigurationSatel,
		IRadioConfigurationPacificCrest,
		IRadioConfigurationBrimeto,
		IRadioConfigurationGnss,
		IRadioConfigurationOutputPower,
		IRadioConfigurationAirLinkSpeed,
		IRadioConfigurationScrambler,
		IRadioConfigurationForwardErrorCorrection,
		IRadioConfigurationSensitivity
	{
		public RadioConfigurationSatel(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol)
: base(proxyObject, radioProtocol)
		{

		}
	}
}
