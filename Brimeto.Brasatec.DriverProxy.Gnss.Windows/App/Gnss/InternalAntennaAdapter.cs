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
    /// Hold information about a internal Antenna. 
    /// </summary>
    internal class InternalAntennaAdapter: AntennaInternal, IProxyObjectHolder<IAntennaProxy>
    {
        /// <summary>
        /// Gets or sets the proxy object.
        /// </summary>
        /// <value>
        /// The proxy object.
        /// </value>
        public IAntennaProxy ProxyObject { get; private set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="InternalAntennaAdapter" /> class.
        /// And get the information from the proxy object.
        /// </summary>
        /// <param name="proxyObject">The proxy object.</param>
        public InternalAntennaAdapter(IAntennaProxy proxyObject): base(IAntennaInternalProxy.getAntennaInternal(proxyObject).getID(), IAntennaInternalProxy.getAntennaInternal(proxyObject).getSerialNumber(), proxyObject.getTrueAntennaHeight())
        {
            // Must be assigned before UpdateFromProxy, which dereferences it.
            ProxyObject = proxyObject;
            UpdateFromProxy();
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
                // Each read fetches the configuration from the driver again, so a change made on
                // the driver side is visible here.
                UpdateFromProxy();
                return base.HeightConfiguration;
            }
            set
            {
                // The local value is stored before the driver call. If that call throws, the stale
                // local value stays until the next read refreshes it.
                base.HeightConfiguration=value;
                ProxyObject.setAntennaHeightConfiguration(new AntennaHeightConfigurationProxy(value.AntennaHeight, MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapKeyToValue(value.MeasurementMethod)));
            }
        }

        /// <summary>
        /// Store the information from the proxy in this instance.
        /// </summary>
        public void UpdateFromProxy()
        {
            // Only the height configuration is refreshed here. ID and serial number are read from
            // the driver once, in the constructor, and are not updated afterwards.
            AntennaHeightConfigurationProxy antennaHeightConfigurationProxy = ProxyObject.getAntennaHeightConfiguration();
            base.HeightConfiguration = new CCIEdit.AntennaHeightConfiguration(antennaHeightConfigurationProxy.getAntennaHeight(), MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(antennaHeightConfigurationProxy.getMeasurementMethod()));
        }
  
      
        /// <summary>
        /// Lists the supported measurement methods of the current antenna.
        /// </summary>
        /// <returns></returns>
        public override IEnumerable<CCIEdit.MeasurementMethod> ListSupportedMeasurementMethods()
        {
            // The driver is queried lazily, on each enumeration, not when this method is called.
            MeasurementMethodVector supportedMethods = ProxyObject.listSupportedMeasurementMethods();
            // Disposal of the enumerator is guaranteed even when enumeration is abandoned partway
            // through.
            using (var enumerator = supportedMethods.GetEnumerator())
            {
                while (enumerator.MoveNext())
                    yield return MappingTable<MeasurementMethodMap, CCIEdit.MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(enumerator.Current);
            }
        }

    }
}
