/*
 * Simulates status lights for a mock total station by keeping one list of light configurations
 * that callers read and replace. Get and set each let the shared MockSensor throw any pending
 * error, then pause through MockSimulatorBase.WaitTimeOut before touching the list. Set checks
 * brightness before storing, so a rejected call keeps the previous list.
 */
using System;
using System.Collections.Generic;

using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.DriverCommon.Interfaces.StatusLight;
using Brimeto.Brasatec.Interfaces.StatusLight;

namespace Brimeto.Brasatec.Driver.MockTotalStation.Features
{
    public class BrasatecStatusLight : BrasatecStatusLightBase
    {
        private IEnumerable<IStatusLightConfiguration> _StatusLightConfiguration;
        private readonly MockSensor _mockSensor;

        public BrasatecStatusLight (MockSensor sensor)
        {
            _mockSensor = sensor;
            // CreateStatusLightConfiguration is an iterator, so each enumeration of the stored
            // defaults builds new configuration objects.
            _StatusLightConfiguration = CreateStatusLightConfiguration ();
        }

        IEnumerable<IStatusLightConfiguration> CreateStatusLightConfiguration ()
        {
            yield return new StatusLightConfiguration (StatusLightType.Battery, 100, StatusLightState.Off, SlowBlinkSequence ());
            yield return new StatusLightConfiguration (StatusLightType.Tooltilt, 100, StatusLightState.Off, SlowBlinkSequence ());
            yield return new StatusLightConfiguration (StatusLightType.BluetoothConnection, 100, StatusLightState.Off, SlowBlinkSequence ());
        }

        /// <inheritdoc />
        public override IEnumerable<StatusLightType> ListSupportedStatusLightTypes ()
        {
            yield return StatusLightType.Battery;
            yield return StatusLightType.Tooltilt;
            yield return StatusLightType.BluetoothConnection;
        }

        /// <summary>
        /// The constructor's defaults start Off, but a configuration made here starts Green at
        /// brightness 100.
        /// </summary>
        public override IStatusLightConfiguration CreateStatusLightConfiguration (StatusLightType type)
        {
            if (!IsSupported (type))
            {
                throw new ArgumentException (string.Format ("StatusLightType {0} is not supported", type));
            }

            return new StatusLightConfiguration (type, 100, StatusLightState.Green, SlowBlinkSequence ());
        }

        public override IEnumerable<IStatusLightConfiguration> GetStatusLightConfiguration ()
        {
            // The body runs once and ends at break; a sensor error skips both the wait and the
            // return.
            while (true)
            {
                _mockSensor.ThrowSensorErrors ();
                MockSimulatorBase.WaitTimeOut (100);
                break;
            }

            return _StatusLightConfiguration;
        }

        override public void SetStatusLightConfiguration (IEnumerable<IStatusLightConfiguration> statusLightConfiguration)
        {
            while (true)
            {
                _mockSensor.ThrowSensorErrors ();
                // Each Brightness must lie from 0 to 100 inclusive; 101 throws "Max is 100" and -1
                // throws "Min is 0", before anything is stored.
                foreach (var item in statusLightConfiguration)
                {
                    if (item.Brightness < 0)
                    {
                        throw new ArgumentOutOfRangeException ("Min is 0");
                    }

                    if (item.Brightness > 100)
                    {
                        throw new ArgumentOutOfRangeException ("Max is 100");
                    }
                }

                MockSimulatorBase.WaitTimeOut (100);
                break;
            }

            // The caller's sequence is stored as given, so later readers enumerate it again.
            _StatusLightConfiguration = statusLightConfiguration;
        }

        /// <summary>
        /// Gives every configuration in this class the same four states: Off, Green, Red, Blue.
        /// </summary>
        private static IEnumerable<StatusLightState> SlowBlinkSequence ()
        {
            yield return StatusLightState.Off;
            yield return StatusLightState.Green;
            yield return StatusLightState.Red;
            yield return StatusLightState.Blue;
        }
    }
}
