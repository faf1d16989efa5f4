/*
 * Takes a one-time snapshot of the sensor's descriptive properties at construction. The
 * constructor checks the connection, resolves the sensor-properties proxy and then requests each
 * of seven property types in turn. For each one the proxy returns, it reads the value through the
 * matching typed accessor and stores it in a new driver-side property object. Properties that are
 * not returned stay null. The Properties sequence hands all seven fields to the base class, nulls
 * included, without contacting the sensor again.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.SensorProperties
{
    public class BrasatecSensorProperties : BrasatecSensorPropertiesBase
    {
        #region private properties

        private readonly ProxySensor proxySensor = null;

        private readonly ISensorFirmwareProperty _firmwareProperty = null;
        private readonly ISensorNameProperty _nameProperty = null;
        private readonly ISensorModelProperty _modelProperty = null;
        private readonly ISensorSerialNumberProperty _serialNumberProperty = null;
        private readonly ISensorInstalledMemoryProperty _installedMemoryProperty = null;
        private readonly ISensorFirmwareWarrantyDateProperty _firmwareWarrantyDateProperty = null;
        private readonly FirmwareUpdateRecommendedProperty _firmwareUpdateRecommendedProperty = null;

        /// <summary>
        /// Read through the Interface property, and set in the constructor before any property is
        /// requested.
        /// </summary>
        private IBrasatecSensorPropertiesProxy interface_ = null;
		#endregion

		public BrasatecSensorProperties(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            if (this.proxySensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }
            interface_ = IBrasatecSensorPropertiesProxy.getBrasatecSensorProperties(interfaceProxy);

            // A null result skips this property and leaves its field null; the next type is
            // requested either way.
            var proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_Firmware);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getSensorFirmwareProperty(proxy).getValue();
                _firmwareProperty = new SensorFirmwareProperty() { Value = value };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_FirmwareWarrantyDate);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getSensorFirmwareWarrantyDateProperty(proxy).getValue();
                // The proxy value counts seconds from the Unix epoch, and the resulting DateTime
                // has unspecified kind. For example, 90000 becomes one day and one hour after the
                // epoch.
                _firmwareWarrantyDateProperty = new SensorFirmwareWarrantyDateProperty() { Value = new DateTime(1970, 1, 1, 0, 0, 0).AddSeconds(value) };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_Name);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getSensorNameProperty(proxy).getValue();
                _nameProperty = new SensorNameProperty() { Value = value };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_Model);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getSensorModelProperty(proxy).getValue();
                _modelProperty = new SensorModelProperty() { Value = value };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_SerialNumber);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getSensorSerialNumberProperty(proxy).getValue();
                _serialNumberProperty = new SensorSerialNumberProperty() { Value = value };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_InstalledMemory);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getInstalledMemoryProperty(proxy).getValue();
                _installedMemoryProperty = new SensorInstalledMemoryProperty() { Value = value };
            }
            proxy = Interface.getProperty(SensorPropertyTypeProxy.SPT_FirmwareUpdateRecommended);
            if (proxy != null)
            {
                var value = ISensorPropertyProxy.getFirmwareUpdateRecommendedProperty(proxy).getValue();
                _firmwareUpdateRecommendedProperty = new FirmwareUpdateRecommendedProperty() { Value = value };
            }
        }

        /// <summary>
        /// Yields the fields in a fixed order that differs from the order in which the constructor
        /// reads them: the warranty date is read second but yielded sixth. Each property the sensor
        /// did not return appears as a null entry.
        /// </summary>
        protected override IEnumerable<ISensorProperty> Properties
        {
            get
            {
                // Every enumeration yields the same cached objects and reads nothing from the
                // proxy.
                yield return this._firmwareProperty;
                yield return this._nameProperty;
                yield return this._modelProperty;
                yield return this._serialNumberProperty;
                yield return this._installedMemoryProperty;
                yield return this._firmwareWarrantyDateProperty;
                yield return this._firmwareUpdateRecommendedProperty;
            }
        }

        /// <summary>
        /// Gives the constructor and derived classes access to the resolved proxy.
        /// </summary>
        protected IBrasatecSensorPropertiesProxy Interface
        {
            get { return interface_; }
        }
    }
}
