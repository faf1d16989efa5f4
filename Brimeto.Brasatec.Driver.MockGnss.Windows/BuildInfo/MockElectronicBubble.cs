/*
 * Adapts the simulator's tilt data to the electronic bubble base class, which starts in the
 * AvailableAndNotEnabled state. Simulator events are relayed to the base class's notification
 * methods. The request methods call ThrowSensorErrors and then poll or control the simulator.
 * Starting and stopping streaming wrap the simulator's tilt calibration calls in transitional
 * StreamingState values.
 */
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;

namespace BuildInfo
{
  internal class MockElectronicBubble : BrasatecElectronicBubbleBase
  {
    private readonly MockSensor sensor;

    public MockElectronicBubble(MockSensor sensor) : base(MotionSensorState.AvailableAndNotEnabled)
    {
      this.sensor = sensor;

      // The handlers are attached at construction, so tilt values and bubble state changes from
      // the simulator are forwarded from then on.
      this.sensor.Simulator.NewTiltValues            += this.SimulatorTiltValuesChanged;
      this.sensor.Simulator.NewElectronicBubbleState += this.SimulatorElectronicBubbleStateChanged;
    }

    #region Private Methods

    private void SimulatorTiltValuesChanged(object sender, TiltValuesChangedEventArgs e)
    {
      OnTiltValuesChanged(e.TiltValues);
    }

    private void SimulatorElectronicBubbleStateChanged(object sender, ElectronicBubbleStateChangedEventArgs e)
    {
      OnElectronicBubbleStateChanged(e.ElectronicBubbleState);
    }

    #endregion

    #region Public Methods

    public override TiltValues GetTiltValues()
    {
      sensor.ThrowSensorErrors();
      var tiltValues = sensor.Simulator.GetTiltValues();
      return tiltValues;
    }

    public override void StartStreamingTiltValues()
    {
      sensor.ThrowSensorErrors();

      // If StartTiltCalibration throws, StreamingState stays at Starting, because Started is set
      // only after that call returns.
      StreamingState = StreamingState.Starting;
      sensor.Simulator.StartTiltCalibration();
      StreamingState = StreamingState.Started;
    }

    /// <summary>
    /// The simulator streams at its timer rate, so the requested rate is not used.
    /// </summary>
    public override void StartStreamingTiltValues(PositionRate tiltRate)
    {
      StartStreamingTiltValues();
    }

    public override void StopStreamingTiltValues()
    {
      sensor.ThrowSensorErrors();

      // Likewise, if StopTiltCalibration throws, the state stays at Stopping.
      StreamingState = StreamingState.Stopping;
      sensor.Simulator.StopTiltCalibration();
      StreamingState = StreamingState.Stopped;
    }

    public override void SetCalibrationAgeLimit(int calibrationAgeLimit)
    {
      // The limit becomes the simulator's hours value without an error check.
      // GetCalibrationAgeInformation reads it back through GetHours together with the simulator's
      // current time.
      sensor.Simulator.SetHours(calibrationAgeLimit);
    }

    public override CalibrationAgeInformation GetCalibrationAgeInformation()
    {
      sensor.ThrowSensorErrors();
      return new CalibrationAgeInformation(sensor.Simulator.GetCurrentTime(), sensor.Simulator.GetHours());
    }

    #endregion
  }
}
