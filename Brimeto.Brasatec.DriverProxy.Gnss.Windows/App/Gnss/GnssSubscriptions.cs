/*
 * Gives a GNSS receiver its subscriptions feature on top of the shared BrasatecSubscriptions base;
 * ProxyGnssSensor.GetInterface builds it from the sensor and that sensor's subscriptions proxy
 * interface. The base is handed one static type map, which pairs each public subscription type
 * with its proxy value and adds the GNSS-specific types after the base entries. Construction ends
 * in NotConnectedException when the sensor is not connected.
 */
using App.Gnss;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Subscriptions;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace App.Gnss
{
	internal class GnssSubscriptions : Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Subscriptions.BrasatecSubscriptions
	{
		/// <summary>
		/// Kept with its concrete type so the connection state can be read right after the base
		/// constructor returns.
		/// </summary>
		private readonly ProxyGnssSensor _gnssSensor;

		public GnssSubscriptions(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
		  : base(proxySensor, interfaceProxy, GnssSubscriptionTypeMap.DefaultSubscriptionTypes)
		{
			this._gnssSensor = proxySensor;
			// This check runs only after the base constructor has already used proxySensor and
			// interfaceProxy.
			if (this._gnssSensor.ConnectionState != ConnectionState.Connected)
				throw new NotConnectedException();
		}

		private class GnssSubscriptionTypeMap : SubscriptionTypeMap
		{
			/// <summary>
			/// Base entries are filled first, then the receiver-specific types are added; each pair
			/// has its proxy value cast by number, so the proxy enums must keep the same numeric values.
			/// </summary>
			protected override void Fill()
			{
				base.Fill();
				this.Add(SubscriptionTypeGnss.xFill, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.Fill);
				this.Add(SubscriptionTypeGnss.RTX, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.RTX);
				this.Add(SubscriptionTypeGnss.RTXFast, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.RTXFast);
				this.Add(SubscriptionTypeGnss.RangePointRTX, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.RangePointRTX);
				this.Add(SubscriptionTypeGnss.ViewPointRTX, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.ViewPointRTX);
				this.Add(SubscriptionTypeGnss.FieldPointRTX, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.FieldPointRTX);
				this.Add(SubscriptionTypeGnss.PPP, (SubscriptionTypeProxy)SubscriptionTypeGnssProxy.PPP);
			}

			/// <summary>
			/// One instance, created by the static initializer, is shared by every
			/// GnssSubscriptions base constructor.
			/// </summary>
			public static readonly SubscriptionTypeMap DefaultSubscriptionTypes = new GnssSubscriptionTypeMap();
		}
	}
}
