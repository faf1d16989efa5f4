/*
 * Exposes a simulated sensor's antenna configuration by reading from and writing to the Simulator
 * of the MockSensor given at construction. Each public method calls ThrowSensorErrors before it
 * touches the simulator, so an injected sensor error surfaces instead of antenna data. SetAntenna
 * writes values that GetAntenna later reads back.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

namespace BuildInfo
{
  internal class MockAntennaDriver : BrasatecAntennaBase
  {
    private readonly MockSensor sensor;

    public MockAntennaDriver(MockSensor sensor)
    {
      this.sensor = sensor;
    }

    #region Public Methods

    public override IAntenna GetAntenna(AntennaType type)
    {
      if (!IsSupported(type))
      {
        throw new ArgumentException("Given antenna type is not supported", nameof(type));
      }

      sensor.ThrowSensorErrors();

      if (!IsSupported(type))
      {
        throw new ArgumentException("Given antenna type is not supported", nameof(type));
      }

      if (type == AntennaType.Internal)
      {
        // The internal antenna uses its own type, serial number and height getters, and every
        // MeasurementMethod value is offered as allowed.
        return new AntennaInternal(sensor.Simulator.GetInternalAntennaType(), sensor.Simulator.GetInternalAntennaSn(), sensor.Simulator.GetInternalAntennaHeight(),
                                   Enum.GetValues(typeof(MeasurementMethod)).Cast<MeasurementMethod>(), 0.5618);
      }
      if (type == AntennaType.External)
      {
        // The external antenna reports the type and serial number last passed to SetAntennaInfo,
        // so it mirrors the latest SetAntenna call for an external antenna.
        return new AntennaExternal(sensor.Simulator.GetAntennaTypeLastSet(), sensor.Simulator.GetAntennaSnLastSet(), sensor.Simulator.GetAntennaHeight(),
                                   Enum.GetValues(typeof(MeasurementMethod)).Cast<MeasurementMethod>(), 0.5618);
      }
      throw new ArgumentException("Unknown antenna type", nameof(type));
    }

    /// <summary>
    /// Because this is an iterator, the error check runs only when enumeration begins, not when the
    /// method is called.
    /// </summary>
    public override IEnumerable<AntennaType> ListSupportedAntennaTypes()
    {
      sensor.ThrowSensorErrors();
      yield return AntennaType.Internal;
      yield return AntennaType.External;
    }

    public override void SetAntenna(IAntenna antenna)
    {
      if (antenna == null)
      {
        throw new ArgumentNullException("Antenna");
      }

      sensor.ThrowSensorErrors();
      // An External antenna must be an AntennaExternal instance, or the casts throw
      // InvalidCastException. Any other type, including Internal, updates only the internal
      // antenna height.
      switch (antenna.Type)
      {
        case AntennaType.External:
          sensor.Simulator.SetAntennaInfo(((AntennaExternal)antenna).ID, ((AntennaExternal)antenna).SerialNumber);
          sensor.Simulator.SetAntennaHeight(antenna.HeightConfiguration);
          break;
        default:
          sensor.Simulator.SetInternalAntennaHeight(antenna.HeightConfiguration);
          return;
      }
    }

    #endregion
  }
}
