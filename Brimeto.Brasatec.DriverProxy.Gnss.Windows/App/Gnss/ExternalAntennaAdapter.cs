using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna;
using CCIEdit = Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;


namespace App.Gnss
{
    /// <summary>
    /// Hold information about a external Antenna. 
    /// </summary>
    internal class ExternalAntennaAdapter: AntennaExternal, IProxyObjectHolder<IAntennaProxy>
    {
        /// <summary>
        /// Gets or sets the proxy object.
        /// </summary>
        /// <value>
        /// The proxy object.
        /// </value>
        public IAntennaProxy ProxyObject { get; private set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="ExternalAntennaAdapter" /> class.
        /// and set then the proxy object.
        /// </summary>
        /// <param name="proxyObject">The proxy object.</param>
        public ExternalAntennaAdapter(IAntennaProxy proxyObject): base(proxyObject.getTrueAntennaHeight())
        {
            // Must be assigned before UpdateFromProxy, which reads every value through
            // ProxyObject.
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        /// <summary>
        /// Copy the information from the proxy object to this instance.
        /// </summary>
        public void UpdateFromProxy()
        {
            // The driver is the source of truth: each read of ID, SerialNumber or
            // HeightConfiguration re-runs this whole method, so one property read makes several
            // native calls and also overwrites the other cached fields.
            base.ID = IAntennaExternalProxy.getAntennaExternal(ProxyObject).getID();
            base.SerialNumber = IAntennaExternalProxy.getAntennaExternal(ProxyObject).getSerialNumber();
            AntennaHeightConfigurationProxy antennaHeightConfigurationProxy = ProxyObject.getAntennaHeightConfiguration();
            // The driver's measurement method is mapped back to the application enum; the setter
            // below uses the reverse mapping (MapKeyToValue).
            base.HeightConfiguration = new CCIEdit.AntennaHeightConfiguration(antennaHeightConfigurationProxy.getAntennaHeight(), MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(antennaHeightConfigurationProxy.getMeasurementMethod()));
        }

        /// <summary>
        /// Gets or sets the identifier. Of the antenna
        /// </summary>
        /// <value>
        /// The identifier.
        /// </value>
        public override int ID
        {
            get
            {
                UpdateFromProxy();
                return base.ID;
            }
            set
            {
                // The local value is stored before the driver call. If the driver call throws, the
                // local field keeps the new value, but the next read replaces it with the driver's
                // value.
                base.ID=value;
                IAntennaExternalProxy.getAntennaExternal(ProxyObject).setID(value);
            }
        }

        /// <summary>
        /// Gets or sets the serial number. Of the antenna.
        /// </summary>
        /// <value>
        /// The serial number.
        /// </value>
        public override string SerialNumber
        {
            get
            {
                UpdateFromProxy();
                return base.SerialNumber;
            }
            set
            {
                // As with ID, the local value is set first, and the next read overwrites it from
                // the driver.
                base.SerialNumber=value;
                IAntennaExternalProxy.getAntennaExternal(ProxyObject).setSerialNumber(value);
            }
        }

       /// <summary>
       /// Lists the supported measurement methods of the current antenna.
       /// </summary>
       /// <returns></returns>
        public override IEnumerable<CCIEdit.MeasurementMethod> ListSupportedMeasurementMethods()
        {
            // This is an iterator, so the driver is only queried when the result is enumerated,
            // and it is queried again on every enumeration.
            MeasurementMethodVector supportedMethods = ProxyObject.listSupportedMeasurementMethods();
            // The using block disposes the enumerator even if the caller stops enumerating early.
            using (var enumerator = supportedMethods.GetEnumerator())
            { 
                while (enumerator.MoveNext())
                    yield return MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(enumerator.Current);
            }
        }

        /// <summary>
        /// Gets or sets the height configuration.
        /// </summary>
        /// <value>
        /// The height configuration.
        /// </value>
        public override CCIEdit.AntennaHeightConfiguration HeightConfiguration
        {
            get
            {
                UpdateFromProxy();
                return base.HeightConfiguration;
            }
            set
            {
                // This builds a new driver configuration from the height and the mapped method;
                // the local copy is replaced by the driver's value on the next read.
                base.HeightConfiguration=value;
                ProxyObject.setAntennaHeightConfiguration(new AntennaHeightConfigurationProxy(value.AntennaHeight, MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapKeyToValue(value.MeasurementMethod)));
            }
        }
    }
}
