/*
 * Adapts the wrapper's antenna interface to the public antenna base class for a GNSS sensor
 * reached through a proxy. The constructor fetches the wrapper antenna object from the interface
 * proxy, and the constructor and each public method first require the sensor to report Connected,
 * throwing NotConnectedException otherwise. Antenna types cross the boundary through the nested
 * AntennaTypeMap in both directions. GetAntenna wraps the wrapper's result in an internal or
 * external adapter, and SetAntenna unwraps a public antenna back to its wrapper object.
 */
using System.Linq;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace App.Gnss
{
    internal class ProxyGnssAntenna : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna.BrasatecAntennaBase
    {
        private readonly Brimeto.Brasatec.DriverProxy.Gnss.Bridge.ProxyGnssSensor _proxySensor;
        private readonly Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IBrasatecAntennaProxy _antennaProxy;
        /// <summary>
        /// Makes GetAntenna and SetAntenna exclude each other; ListSupportedAntennaTypes does not
        /// take this lock.
        /// </summary>
        private readonly object _syncRoot = new object();

        public ProxyGnssAntenna(Brimeto.Brasatec.DriverProxy.Gnss.Bridge.ProxyGnssSensor proxySensor, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy interfaceProxy)
        {
            _proxySensor = proxySensor;
            // The sensor is checked before the wrapper antenna is fetched, so a disconnected
            // sensor never reaches getBrasatecAntenna.
            if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }
            _antennaProxy = Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IBrasatecAntennaProxy.getBrasatecAntenna(interfaceProxy);
        }

        public override System.Collections.Generic.IEnumerable<AntennaType> ListSupportedAntennaTypes()
        {
            if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }
            var proxyResult = _antennaProxy.listSupportedAntennaTypes();
            // Select is lazy, so each wrapper value is mapped back to AntennaType only when the
            // caller enumerates, while the connection check above runs at call time.
            return proxyResult.Select(supportedAntennaType => Brimeto.Brasatec.DriverCommon.MappingTable<AntennaTypeMap, AntennaType, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy>.Map.MapValueToKey(supportedAntennaType));
        }

        // Returns a newly constructed antenna adapter
        public override Brimeto.Brasatec.Interfaces.Gnss.Antenna.IAntenna GetAntenna(Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType type)
        {
            lock (this._syncRoot)
            {
                if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                {
                    throw new Brimeto.Brasatec.NotConnectedException();
                }
                // The wrapper is queried before the type is inspected, so a type other than
                // Internal or External still reaches getAntenna before ArgumentOutOfRangeException
                // is thrown.
                Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IAntennaProxy proxyResult = _antennaProxy.getAntenna(Brimeto.Brasatec.DriverCommon.MappingTable<AntennaTypeMap, AntennaType, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy>.Map.MapKeyToValue(type));
                if (type == Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType.Internal)
                {
                    return new InternalAntennaAdapter(proxyResult);
                }
                else if (type == Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType.External)
                {
                    return new ExternalAntennaAdapter(proxyResult);
                }
                throw new System.ArgumentOutOfRangeException("type");
            }
        }

        public override void SetAntenna(Brimeto.Brasatec.Interfaces.Gnss.Antenna.IAntenna antenna)
        {
            lock (this._syncRoot)
            {
                if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                {
                    throw new Brimeto.Brasatec.NotConnectedException();
                }
                // The wrapper object is reached through IProxyObjectHolder; a null antenna or any
                // other IAntenna implementation fails the cast and raises ArgumentException.
                Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IAntennaProxy> proxyHolder = antenna as Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.IAntennaProxy>;
                if (proxyHolder == null)
                {
                    throw new System.ArgumentException("Unknown antenna subclass", "antenna");
                }
                this._antennaProxy.setAntenna(proxyHolder.ProxyObject);

            }
        }

        /// <summary>
        /// Pairs each of the two public antenna types with the wrapper member of the same name.
        /// </summary>
        private class AntennaTypeMap : Brimeto.Brasatec.DriverCommon.MappingTable<AntennaTypeMap, AntennaType, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy>
        {
            protected override void Fill()
            {
                Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType.External, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy.External);
                Add(Brimeto.Brasatec.Interfaces.Gnss.Antenna.AntennaType.Internal, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.AntennaTypeProxy.Internal);
            }
        }
    }
}
