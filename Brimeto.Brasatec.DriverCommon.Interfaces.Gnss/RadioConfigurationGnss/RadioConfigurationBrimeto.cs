/*
 * Holds one radio configuration's speed and output power. It keeps the supported values for each
 * as given, and the current values sit in plain settable fields. Values are stored without being
 * checked against the supported lists, and the IsSupported overloads are separate queries. For
 * example, with supported speeds 4800 and 19200, setting Speed to 9600 succeeds, and
 * IsSupported(9600) returns false.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class defines the Brimeto radio configuration.
    /// </summary>
    public class RadioConfigurationBrimeto : RadioConfigurationBase, IRadioConfigurationBrimeto
    {
        private readonly IEnumerable<int> _speedRates;
        private readonly IEnumerable<double> _outputPowers;
        private int _speed;
        private double _outputPower;

        /// <summary>
        /// Internal, so only code in this assembly can pass an arbitrary protocol type, while the
        /// public subclasses pass their own fixed type.
        /// </summary>
        internal RadioConfigurationBrimeto(
            IEnumerable<int> supportedSpeedRates,
            int speed,
            IEnumerable<double> supportedOutputPower,
            double outputPower,
            RadioProtocolType type)
            : base(type)
        {
            // The supported sequences are kept by reference. Later changes to the caller's
            // collection therefore show through ListSupportedSpeedRates and IsSupported.
            _speedRates = supportedSpeedRates;
            Speed = speed;
            _outputPowers = supportedOutputPower;
            OutputPower = outputPower;
        }

        /// <inheritdoc />
        public IEnumerable<int> ListSupportedSpeedRates()
        {
            return _speedRates;
        }

        /// <inheritdoc />
        public bool IsSupported(int speed)
        {
            return _speedRates.Contains(speed);
        }

        /// <inheritdoc />
        public int Speed
        {
            get
            {
                return _speed;
            }

            set
            {
                _speed = value;
            }
        }

        /// <inheritdoc />
        public IEnumerable<double> ListSupportedOutputPowerModes()
        {
            return _outputPowers;
        }

        /// <inheritdoc />
        public bool IsSupported(double outputPower)
        {
            return _outputPowers.Contains(outputPower);
        }

        /// <inheritdoc />
        public double OutputPower
        {
            get
            {
                return _outputPower;
            }

            set
            {
                _outputPower = value;
            }
        }
    }
}
