/*
 * Wraps a radio configuration proxy in one typed class per radio protocol, so a caller can cast
 * the result to that protocol's interface. The transparent classes add nothing to their
 * PacificCrestRadioConfiguration base, while the Brimeto branch reads and writes output power and
 * air-link speed. It gets these through sub-proxies obtained from ProxyObject on every call. When
 * a sub-proxy is null, the list methods return an empty sequence and the properties throw
 * NotSupportedException.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace App.Gnss
{
    /// <summary>
    /// Declares no members of its own; it only makes a PacificCrestRadioConfiguration also satisfy
    /// IRadioConfigurationTransparent.
    /// </summary>
    internal class TransparentRadioConfiguration : PacificCrestRadioConfiguration,
        IRadioConfigurationTransparent
    {
        public TransparentRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol) : base(proxyObject, radioProtocol)
        { }
    }

    internal class TransparentFstRadioConfiguration : PacificCrestRadioConfiguration,
        IRadioConfigurationTransparentFST
    {
        public TransparentFstRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol) : base(proxyObject, radioProtocol)
        { }
    }

    /// <summary>
    /// Common base for the TrimMark2, TrimMark3, TrimTalk450S and TT450S_HW classes below, which
    /// inherit its power and speed members unchanged.
    /// </summary>
    internal class BrimetoRadioConfiguration : RadioConfigurationWrapper,
        IRadioConfigurationBrimeto
    {
        public BrimetoRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol) : base(proxyObject, radioProtocol)
        { }

        public IEnumerable<double> ListSupportedOutputPowerModes()
        {
            // The sub-proxy is not cached, so each call reflects whatever the proxy object
            // currently exposes.
            var myOutputPower = (IRadioConfigurationGnssProxy.getOutputPower(ProxyObject));
            if (myOutputPower == null)
            {
                return Enumerable.Empty<double>();
            }

            var modesProxy = myOutputPower.listSupportedOutputPowerModes();
            // Select is deferred, so the proxy's list is only enumerated when the caller iterates
            // the result.
            var modes = modesProxy.Select(mode => mode);

            return modes;
        }

        public bool IsSupported(double outputPower)
        {
            // Uses exact double equality and re-queries the proxy each call; 0.5 matches only if
            // the list holds exactly 0.5.
            return ListSupportedOutputPowerModes().Contains(outputPower);
        }

        public double OutputPower
        {
            get
            {
                var myOutputPower = (IRadioConfigurationGnssProxy.getOutputPower(ProxyObject));
                if (myOutputPower == null)
                {
                    // Throwing rather than returning 0 keeps a missing feature from looking like a
                    // real power value.
                    throw new System.NotSupportedException();
                }

                return myOutputPower.getOutputPower();
            }

            set
            {
                var myOutputPower = (IRadioConfigurationGnssProxy.getOutputPower(ProxyObject));
                if (myOutputPower == null)
                {
                    throw new System.NotSupportedException();
                }

                // The value is forwarded without first checking it against
                // ListSupportedOutputPowerModes.
                myOutputPower.setOutputPower(value);
            }
        }

        public IEnumerable<int> ListSupportedSpeedRates()
        {
            var mySpeed = (IRadioConfigurationGnssProxy.getAirLinkSpeed(ProxyObject));
            if (mySpeed == null)
            {
                return Enumerable.Empty<int>();
            }

            var speedsProxy = mySpeed.listSupportedSpeedRates();
            var speeds = speedsProxy.Select(Speed => Speed);

            return speeds;
        }

        /// <summary>
        /// Overload resolution picks this method for int arguments, so IsSupported(9600) checks
        /// speeds while IsSupported(9600.0) checks power modes.
        /// </summary>
        public bool IsSupported(int speed)
        {
            return ListSupportedSpeedRates().Contains(speed);
        }

        public int Speed
        {
            get
            {
                var mySpeed = (IRadioConfigurationGnssProxy.getAirLinkSpeed(ProxyObject));
                if (mySpeed == null)
                {
                    throw new System.NotSupportedException();
                }

                return mySpeed.getSpeed();
            }

            set
            {
                var mySpeed = (IRadioConfigurationGnssProxy.getAirLinkSpeed(ProxyObject));
                if (mySpeed == null)
                {
                    throw new System.NotSupportedException();
                }

                // As with OutputPower, the speed is passed on without checking it against
                // ListSupportedSpeedRates.
                mySpeed.setSpeed(value);
            }
        }
    }

    /// <summary>
    /// Declares no members; it exposes the inherited power and speed behaviour under
    /// IRadioConfigurationTrimMark2.
    /// </summary>
    internal class TrimMark2RadioConfiguration : BrimetoRadioConfiguration,
        IRadioConfigurationTrimMark2
    {
        public TrimMark2RadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol) : base(proxyObject, radioProtocol)
        { }
    }

    internal class TrimMark3RadioConfiguration : BrimetoRadioConfiguration,
        IRadioConfigurationTrimMark3
    {
        public TrimMark3RadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioProtocol) : base(proxyObject, radioProtocol)
        { }
    }

    internal class TrimTalk450SRadioConfiguration : BrimetoRadioConfiguration,
        IRadioConfigurationTrimTalk450S
    {
        public TrimTalk450SRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioType) : base(proxyObject, radioType)
        { }
    }

    internal class Tt450sHwRadioConfiguration : BrimetoRadioConfiguration,
        IRadioConfigurationTT450S_HW
    {
        public Tt450sHwRadioConfiguration(IRadioConfigurationGnssProxy proxyObject, RadioProtocolType radioType) : base(proxyObject, radioType)
        { }
    }
}
