/*
 * Maps subscription queries between driver SubscriptionType values and SubscriptionTypeProxy
 * values through a table, either supplied by the caller or taken from the shared
 * SubscriptionTypeMap.Map. The first constructor resolves the subscriptions proxy that the query
 * methods call. The second stores the raw interface proxy and the shared map. Each query checks
 * the connection and translates the type before calling the proxy. GetSubscription then rebuilds a
 * driver Subscription with converted start and end times.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Subscriptions;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Subscriptions
{
	public class BrasatecSubscriptions : BrasatecSubscriptionsBase
	{
		protected IBrasatecSubscriptionsProxy _interface;

		public class SubscriptionTypeMap : MappingTable<SubscriptionTypeMap, SubscriptionType, SubscriptionTypeProxy>
		{
			/// <summary>
			/// This override adds no entries.
			/// </summary>
			protected override void Fill()
			{
			}
		}

		private readonly SubscriptionTypeMap _map;
		private readonly ProxySensor _proxySensor;
		private IBrasatecInterfaceProxy _interfaceProxy;

		public BrasatecSubscriptions(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy, SubscriptionTypeMap map)
		{
			this._proxySensor = proxySensor;
			if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}

			this._interface = IBrasatecSubscriptionsProxy.getBrasatecSubscriptions(interfaceProxy);
			this._map = map;
		}

		public BrasatecSubscriptions(ProxySensor proxySensor, IBrasatecInterfaceProxy brasatecInterfaceProxy)
		{
			this._proxySensor = proxySensor;
			if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}

			this._interfaceProxy = brasatecInterfaceProxy;
			this._map = SubscriptionTypeMap.Map;
		}

		public override IEnumerable<SubscriptionType> ListSupportedSubscriptionTypes()
		{
			if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
				throw new NotConnectedException();
			var types = this._interface.listSupportedSubscriptionTypes();
			// As an iterator, the method runs nothing, not even the connection check, until the
			// caller starts enumerating. Proxy types without a table entry are skipped.
			foreach (var type in types)
			{
				if (this._map.HasKeyForValue(type))
					yield return this._map.MapValueToKey(type);
			}
		}

		public override bool HasSubscription(SubscriptionType subscriptionType)
		{
			if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
				throw new NotConnectedException();
			return this._interface.hasSubscription(this._map.MapKeyToValue(subscriptionType));
		}

		public override ISubscription GetSubscription(SubscriptionType subscriptionType)
		{
			if (this._proxySensor.ConnectionState == ConnectionState.Disconnected)
				throw new NotConnectedException();
			var subscription = this._interface.getSubscription(_map.MapKeyToValue(subscriptionType));
			// The type is mapped back from the subscription the proxy returned instead of reusing
			// the argument.
			var type = this._map.MapValueToKey(subscription.getSubscriptionType());
			// Start and end are seconds from the Unix epoch; 3600 becomes one hour after it.
			var start = new DateTime(1970, 1, 1, 0, 0, 0).AddSeconds(subscription.getStart());
			var end = new DateTime(1970, 1, 1, 0, 0, 0).AddSeconds(subscription.getEnd());
			return new Subscription(type, start, end, subscription.getOption());
		}
	}
}
