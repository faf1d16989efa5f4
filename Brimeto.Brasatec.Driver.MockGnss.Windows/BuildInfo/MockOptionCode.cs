/*
 * Installs an option code on the simulated sensor. A null or empty code is rejected with an
 * argument exception before the sensor error check runs, so bad input is reported even while the
 * sensor is set to fail. A valid code goes to the simulator's ApplyOption.
 */
using System;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;

namespace BuildInfo
{
  internal class MockOptionCode : BrasatecOptionCodeBase
  {
    private readonly MockSensor sensor;

    public MockOptionCode(MockSensor sensor)
    {
      this.sensor = sensor;
    }

    #region Public Methods

    public override void InstallOptionCode(string code)
    {
      if (code == null)
      {
        throw new ArgumentNullException("Code");
      }

      if (code == string.Empty)
      {
        throw new ArgumentException("Parameter must not be an empty string.", "Code");
      }
      sensor.ThrowSensorErrors();

      sensor.Simulator.ApplyOption(code);
    }

    #endregion
  }
}
