/*
 * Exposes a connected GNSS sensor's properties: the base set plus, where the sensor reports them,
 * its channel count, receiver ID and a catalyst-receiver flag. The constructor reads the three
 * extra values once from the interface proxy and keeps them as snapshots. The Properties getter
 * then merges those snapshots with the base properties. Both the constructor and each read of
 * Properties refuse to work unless the proxy sensor is connected.
 */
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SensorProperties;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.SensorProperties;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.SensorProperties;
using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace App.Gnss
{
	internal class GnssSensorProperties : BrasatecSensorProperties
	{
		private readonly ProxyGnssSensor proxySensor;

		public GnssSensorProperties(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
			: base(proxySensor, interfaceProxy)
		{
			// Kept so that Properties can check the connection state again on every read.
			this.proxySensor = proxySensor;

			// The base constructor has already run by this point, so a disconnected sensor fails
			// here, after the base class is set up.
			if (proxySensor.ConnectionState != ConnectionState.Connected)
				throw new NotConnectedException();

			// load properties from sensor proxy object
			ISensorPropertyProxy propertyProxy = Interface.getProperty(SensorPropertyTypeProxy.sensorNumberOfChannelsProperty);
			// A null proxy means the sensor does not offer this property, so the field stays null
			// and Properties leaves it out.
			if (propertyProxy != null)
			{
				int value = INumberOfChannelsPropertyProxy.getNumberOfChannelsProperty(propertyProxy).getValue();
				_numberOfChannels = new SensorNumberOfChannelsProperty
				{
					Value = value
				};
			}

			propertyProxy = Interface.getProperty(SensorPropertyTypeProxy.sensorReceiverIdProperty);
			if (propertyProxy != null)
			{
				int value = IReceiverIdPropertyProxy.getReceiverIdProperty(propertyProxy).getValue();
				_receiverId = new SensorReceiverIdProperty
				{
					Value = value
				};
			}

			propertyProxy = Interface.getProperty(SensorPropertyTypeProxy.isCatalystReceiverProperty);
			if (propertyProxy != null)
			{
				bool value = IIsCatalystReceiverPropertyProxy.getIsCatalystReceiverProperty(propertyProxy).getValue();
				_isCatalystReceiver = new IsCatalystReceiverProperty
				{
					Value = value
				};
			}
		}

		protected override IEnumerable<ISensorProperty> Properties
		{
			get
			{
				// The values were read at construction, so this check stops cached values from
				// being returned after the sensor disconnects.
				if (proxySensor.ConnectionState != ConnectionState.Connected)
					throw new NotConnectedException();

				// A new list is built on each read, in the order base, receiver ID, catalyst flag,
				// channel count, which differs from the load order.
				var properties = new List<ISensorProperty>();
				properties.AddRange(base.Properties);
				if (_receiverId != null)
					properties.Add(_receiverId);
				if (_isCatalystReceiver != null)
					properties.Add(_isCatalystReceiver);
				if (_numberOfChannels != null)
					properties.Add(_numberOfChannels);
				return properties;
			}
		}

		// properties
		private readonly ISensorNumberOfChannelsProperty _numberOfChannels;
		private readonly ISensorReceiverIdProperty _receiverId;
		private readonly IIsCatalystReceiverProperty _isCatalystReceiver;
	}
}
