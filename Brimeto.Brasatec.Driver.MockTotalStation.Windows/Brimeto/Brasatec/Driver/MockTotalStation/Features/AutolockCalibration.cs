namespace Brimeto.Brasatec.Driver.MockTotalStation.Features
{
  using System;
  using System.Collections.Generic;
  using Interfaces;
  using Interfaces.Calibration;
  using MockBase;

  /// <summary>
  /// MockTotalStation AutolockCalibration
  /// </summary>
  public class AutolockCalibration : Brimeto.Brasatec.Interfaces.TotalStation.Calibration.AutolockCalibration
  {
    /// <summary>
    /// MockSensor
    /// </summary>
    private readonly MockSensor sensor;

    /// <summary>
    /// Container class for command capability
    /// </summary>
    private readonly Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.BrasatecCalibrationBase container;

    /// <summary>
    /// The calibration runner.
    /// </summary>
    private readonly Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationRunner calibrationRunner;

    /// <summary>
    /// Initializes a new instance of the <see cref="AutolockCalibration" /> class: aim and measure
    /// on face 1, change face, aim and measure on face 2, then the results.
    /// </summary>
    /// <param name="sensor">MockSensor</param>
    /// <param name="container">The calibration container that exposes this calibration</param>
    public AutolockCalibration(MockSensor sensor, Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.BrasatecCalibrationBase container)
    {
      this.sensor = sensor;
      this.container = container;
      this.Step1AimToTarget = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepManual(ManualAction.AimToTarget);
      this.Step2MeasureOnFace1 = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(AutomaticAction.AimAndMeasure, this.Measure);
      this.Step3ChangeFace = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(AutomaticAction.ChangeFace, this.ChangeFace);
      this.Step4AimToTarget = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepManual(ManualAction.AimToTarget);
      this.Step5MeasureOnFace2 = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepAutomatic(AutomaticAction.AimAndMeasure, this.Measure);
      this.Step6Results = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationStepResult(this.PerformCalibration);
      this.calibrationRunner = new Brimeto.Brasatec.DriverCommon.Interfaces.Calibration.CalibrationRunner(
        this.OnCalibrationStepChanged, this.Step1AimToTarget, this.Step2MeasureOnFace1, this.Step3ChangeFace,
        this.Step4AimToTarget, this.Step5MeasureOnFace2, this.Step6Results);
    }

    /// <summary>
    /// Retrieves a list of supported CalibrationParameterType
    /// </summary>
    /// <returns>List of parameter types.</returns>
    public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
    {
      // Yields nothing, so callers get an empty sequence rather than null; this mock lists no
      // parameter types.
      yield break;
    }

    /// <summary>
    /// Retrieves a list of supported CalibrationRequirementType
    /// </summary>
    /// <returns>List of CalibrationRequirementTypes</returns>
    public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
    {
      // Empty sequence, never null, so callers can enumerate without a null check; no requirement
      // types are listed.
      yield break;
    }

    /// <summary>
    /// Creates an CalibrationRequirement
    /// </summary>
    /// <param name="type">Specifies which CalibrationRequirement to create</param>
    /// <returns>
    /// The calibration requirement object of <paramref type="type" />
    /// </returns>
    public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
    {
      // Throws for every value of type, which matches the empty list of requirement types above.
      throw new NotSupportedException("Calibration Requirement type is not supported");
    }
    
    /// <summary>
    /// Gets the calibration requirement.
    /// </summary>
    /// <param name="type">The type.</param>
    /// <param name="parameters">The parameters.</param>
    /// <returns>The desired calibration requirement.</returns>
    /// <exception cref="NotSupportedException">Calibration Requirement type is not supported</exception>
    public override ICalibrationRequirement GetCalibrationRequirement(
    CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
    {
      // Ignores parameters and defers to the single-argument overload, so it throws the same
      // NotSupportedException.
      return this.GetCalibrationRequirement(type);
    }

    /// <summary>
    /// Creates an CalibrationParameter
    /// </summary>
    /// <param name="type">Specifies which parameter to create</param>
    /// <returns>
    /// The calibration parameter object of <paramref type="type" />
    /// </returns>
    public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
    {
      // Throws for every type, which matches the empty list of supported parameter types.
      throw new NotSupportedException("Calibration parameter type is not supported");
    }

    /// <summary>
    /// Ends the running the calibration in an asynchronous process.
    /// </summary>
    /// <param name="asyncResult">The result of the asynchronous operation.</param>
    /// <exception cref="InvalidCastException">Thrown when the expected return type was not successfully obtained.</exception>
    public override void EndRunCalibration(IAsyncResult asyncResult)
    {
      // Completes the asynchronous run through the shared helper, which the documented
      // InvalidCastException points to.
      Brimeto.Brasatec.DriverCommon.AsyncHelper.EndMethod(asyncResult);
    }

    /// <summary>
    /// Gets the steps.
    /// </summary>
    /// <value>The steps.</value>
    public override IEnumerable<ICalibrationStep> Steps
    {
      get
      {
        // Reads the steps from the runner field, so accessing Steps throws NullReferenceException
        // if that field was never assigned.
        return this.calibrationRunner.Steps;
      }
    }

    /// <summary>
    /// Performs the calibration on the autolock module
    /// </summary>
    /// <param name="parameters">The parameters required by the Calibrations</param>
    /// <returns>The results of the calibration</returns>
    private IEnumerable<ICalibrationResult> PerformCalibration(IEnumerable<ICalibrationParameter> parameters)
    {
      // Yields a single collimation result built from two zeros, whatever parameters are passed.
      yield return new Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration.CalibrationResultCollimationError(0, 0);
    }

    /// <summary>
    /// Measures angle and distance on the current face.
    /// </summary>
    /// <param name="p">The p.</param>
    private void Measure(IEnumerable<ICalibrationParameter> p)
    {
      this.sensor.ThrowSensorErrors();
      this.sensor.Simulator.Measure(new Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementSettings(Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementType.DistanceAndAngle));
    }

    /// <summary>
    /// Changes face
    /// </summary>
    /// <param name="p">The p.</param>
    private void ChangeFace(IEnumerable<ICalibrationParameter> p)
    {
      // Forwards to the simulator; the parameter p is not read.
      this.sensor.Simulator.ChangeFace();
    }
  }
}
