namespace CalibrationHosting
{
  using System.Collections.Generic;
  using Brimeto.Brasatec.Driver.MockTotalStation;
  using Brimeto.Brasatec.Driver.MockTotalStation.Features;
  using Brimeto.Brasatec.Interfaces.Calibration;

  /// <summary>
  /// Calibration container that exposes the mock autolock calibration
  /// </summary>
  internal class AutolockCalibrationHost : Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.BrasatecCalibrationBase
  {
    /// <summary>
    /// The total station
    /// </summary>
    private readonly MockSensor sensor;

    /// <summary>
    /// calibration for Autolock
    /// </summary>
    private AutolockCalibration autolockCalibration;

    /// <summary>
    /// Initializes a new instance of the <see cref="AutolockCalibrationHost" /> class.
    /// </summary>
    /// <param name="sensor">MockSensor</param>
    public AutolockCalibrationHost(MockSensor sensor)
    {
      // Keeps its own reference to the sensor alongside the one handed to the calibration.
      this.sensor = sensor;
      // Passes this host as the container, so the calibration gets a reference back to the object
      // that exposes it.
      this.autolockCalibration = new AutolockCalibration(sensor, this);
    }

    /// <summary>
    /// Gets the calibrations.
    /// </summary>
    protected override IEnumerable<CalibrationContainer> Calibrations
    {
      get
      {
        // Yields the one calibration made in the constructor, so each enumeration returns the same
        // instance.
        yield return this.autolockCalibration;
      }
    }
  }
}
