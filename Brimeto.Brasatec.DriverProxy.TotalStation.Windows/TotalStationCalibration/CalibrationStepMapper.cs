/*
 * Maps calibration steps, turning green laser calibration steps into CalibrationResultMapper
 * objects and leaving every other step type to StepMapper.
 */
namespace TotalStationCalibration
{
	using Brimeto.Brasatec.DriverProxy.Common.Bridge;
	using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
	using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
	using Brimeto.Brasatec.Interfaces.Calibration;
	using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

	internal class CalibrationStepMapper : StepMapper
	{
		public CalibrationStepMapper(ProxySensor proxySensor)
			: base(proxySensor)
		{
		}
		public override ICalibrationStep MapStep(ICalibrationStepProxy step)
		{
			// Any other step type, including ones unknown to this class, falls through to
			// base.MapStep.
			if (step.getType() == CalibrationStepTypeProxy.tsGreenLaserCalibrationStep)
			{
				return new CalibrationResultMapper(this.ProxySensor, step);
			}
			return base.MapStep(step);
		}
	}
}
