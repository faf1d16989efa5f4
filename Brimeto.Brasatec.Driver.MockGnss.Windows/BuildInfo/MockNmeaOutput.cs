/*
 * Simulates NMEA output setup for a sensor. It lists a fixed set of device ports and creates a
 * settings object for each requested port. A configuration is accepted after a null check, the
 * sensor error check and a pause through MockSimulatorBase.WaitTimeOut(200). Argument checks
 * always run before ThrowSensorErrors.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.NMEA;
using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;

namespace BuildInfo
{
  internal class MockNmeaOutput : BrasatecNmeaOutputBetaBase
  {
    private readonly MockSensor sensor;

    public MockNmeaOutput(MockSensor sensor)
    {
      this.sensor = sensor;
    }

    #region Public Methods

    /// <summary>
    /// Enumeration is deferred, so the error check and the five ports, three Bluetooth and two
    /// serial, arrive only as the caller iterates.
    /// </summary>
    public override IEnumerable<NmeaDevicePort> ListSupportedNmeaDevicePort()
    {
      sensor.ThrowSensorErrors();
      yield return NmeaDevicePort.BluetoothOne;
      yield return NmeaDevicePort.BluetoothTwo;
      yield return NmeaDevicePort.BluetoothThree;
      yield return NmeaDevicePort.SerialOne;
      yield return NmeaDevicePort.SerialTwo;
    }

    public override void ConfigureNmeaOutput(INmeaOutputSettings outputSettings)
    {
      if (outputSettings == null)
      {
        throw new ArgumentNullException(nameof(outputSettings));
      }

      sensor.ThrowSensorErrors();

      MockSimulatorBase.WaitTimeOut(200);
    }

    public override INmeaOutputSettings CreateNmeaOutputSettings(NmeaDevicePort nmeaDevicePort)
    {
      if ((object)nmeaDevicePort == null)
      {
        throw new ArgumentNullException(nameof(nmeaDevicePort));
      }
      sensor.ThrowSensorErrors();

      // Each call returns a new OutputSettings for the given port, which can then be passed to
      // ConfigureNmeaOutput.
      return new OutputSettings(nmeaDevicePort);
    }

    #endregion
  }
}
