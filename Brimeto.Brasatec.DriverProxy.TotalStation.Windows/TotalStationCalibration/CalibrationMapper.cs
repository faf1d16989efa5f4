/*
 * Turns generic calibration containers from the wrapper layer into typed calibration objects for a
 * total station, and turns proxy calibration type values into the public calibration type enum.
 * The mapper extends BrasatecCalibration and overrides its two mapping hooks. Each hook handles
 * the total-station cases, plus two vision camera cases, itself and hands every other value to the
 * base implementation. Every object built here receives the ProxySensor captured at construction,
 * together with a typed proxy obtained from the container.
 */
namespace TotalStationCalibration
{
	using Brimeto.Brasatec.DriverProxy.Common.Bridge;
	using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
	using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
	using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
	using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
	using Brimeto.Brasatec.Interfaces.Calibration;
	using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

	/// <summary>
	/// Only the cases listed in the two switches differ from base behaviour. A new calibration type
	/// therefore needs a case in MapCalibration and, if it should report a total-station type, a
	/// case in MapCalibrationType too.
	/// </summary>
	internal class CalibrationMapper : BrasatecCalibration
	{
		/// <summary>
		/// Kept here as well as passed to the base, so that each adapter created in MapCalibration
		/// can be given the sensor.
		/// </summary>
		private readonly ProxySensor proxySensor;
		public CalibrationMapper(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
			: base(proxySensor, interfaceProxy)
		{
			this.proxySensor = proxySensor;
		}
		/// <summary>
		/// Reads the container's type once, then picks the matching typed proxy getter and adapter
		/// class. For example, a container of type totalStationGreenHighPowerLaserCalibration goes
		/// through IGreenHighPowerLaserCalibrationProxy.getGreenHighPowerLaserCalibration and
		/// becomes a GreenLaserCalibration. Any type with no case here is resolved by
		/// base.MapCalibration.
		/// </summary>
		protected override CalibrationContainer MapCalibration(ICalibrationContainerProxy calibrationContainerProxy)
		{
			switch (calibrationContainerProxy.getType())
			{
				case CalibrationTypeProxy.totalStationAutolockAutomaticCalibration:
					return new AutolockAutomaticCalibrationAdapter(this.proxySensor, IAutolockAutomaticCalibrationProxy.getAutolockAutomaticCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationAutolockCalibration:
					return new AutolockCalibrationAdapter(this.proxySensor, IAutolockCalibrationProxy.getAutolockCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationAutolockCalibrationReset:
					return new AutolockCalibrationResetBridge(this.proxySensor, IAutolockCalibrationResetProxy.getAutolockCalibrationReset(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationAutoFocusCalibration:
					return new AutoFocusCalibrationAdapter(this.proxySensor, IAutoFocusCalibrationProxy.getAutoFocusCalibration(calibrationContainerProxy));
				// Vision camera calibration types are built here as well, using the Vision wrapper
				// types.
				case CalibrationTypeProxy.visionCameraCalibrationAutomatic:
					return new CameraCalibrationAutomaticBridge(this.proxySensor, ICameraCalibrationAutomaticProxy.getCameraCalibrationAutomatic(calibrationContainerProxy));
				case CalibrationTypeProxy.visionCameraCalibrationReset:
					return new CameraCalibrationController(this.proxySensor, ICameraCalibrationResetProxy.getCameraCalibrationReset(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationLaserCalibration:
					return new LaserCalibrationBridge(this.proxySensor, ILaserCalibrationProxy.getLaserCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationLaserFocusCalibration:
					return new CalibrationAdapter(this.proxySensor, ILaserFocusCalibrationProxy.getLaserFocusCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationCollimationErrorCalibration:
					return new CollimationErrorCalibrationAdapter(this.proxySensor, ICollimationErrorCalibrationProxy.getCollimationErrorCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationTrunnionAxisErrorCalibration:
					return new TrunnionAxisErrorCalibrationBridge(this.proxySensor, ITrunnionAxisErrorCalibrationProxy.getTrunnionAxisErrorCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationCollimationAndTrunnionAxisErrorCalibration:
					return new CollimationTrunnionAxisCalibration(this.proxySensor, ICollimationAndTrunnionAxisErrorCalibrationProxy.getCollimationAndTrunnionAxisErrorCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationTiltCompensatorCalibration:
					return new CompensatorCalibrationAdapter(this.proxySensor, ITiltCompensatorCalibrationProxy.getTiltCompensatorCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationGreenHighPowerLaserCalibration:
					return new GreenLaserCalibration(this.proxySensor, IGreenHighPowerLaserCalibrationProxy.getGreenHighPowerLaserCalibration(calibrationContainerProxy));
				case CalibrationTypeProxy.totalStationFieldCalibrationAutomatic:
					return new FieldCalibrationAutomaticAdapter(this.proxySensor, IFieldCalibrationAutomaticProxy.getFieldCalibrationAutomatic(calibrationContainerProxy));
				default:
					return base.MapCalibration(calibrationContainerProxy);
			}
		}
		/// <summary>
		/// Translates a proxy type value to CalibrationTypeTotalStation for eight total-station
		/// types. Six types that MapCalibration builds itself have no case here and take whatever
		/// base.MapCalibrationType returns: autolock reset, autofocus, laser, laser focus and both
		/// vision camera types. For example, totalStationTiltCompensatorCalibration maps to
		/// Compensator, while totalStationLaserCalibration goes to the base.
		/// </summary>
		protected override CalibrationType MapCalibrationType(CalibrationTypeProxy calibrationTypeProxy)
		{
			switch (calibrationTypeProxy)
			{
				case CalibrationTypeProxy.totalStationAutolockAutomaticCalibration:
					return CalibrationTypeTotalStation.AutolockAutomatic;
				case CalibrationTypeProxy.totalStationAutolockCalibration:
					return CalibrationTypeTotalStation.Autolock;
				case CalibrationTypeProxy.totalStationCollimationErrorCalibration:
					return CalibrationTypeTotalStation.CollimationError;
				case CalibrationTypeProxy.totalStationTrunnionAxisErrorCalibration:
					return CalibrationTypeTotalStation.TrunnionAxisError;
				case CalibrationTypeProxy.totalStationCollimationAndTrunnionAxisErrorCalibration:
					return CalibrationTypeTotalStation.CollimationAndTrunnionAxisError;
				case CalibrationTypeProxy.totalStationTiltCompensatorCalibration:
					return CalibrationTypeTotalStation.Compensator;
				case CalibrationTypeProxy.totalStationGreenHighPowerLaserCalibration:
					return CalibrationTypeTotalStation.GreenHighPowerLaser;
				case CalibrationTypeProxy.totalStationFieldCalibrationAutomatic:
					return CalibrationTypeTotalStation.FieldCalibrationAutomatic;
				default:
					return base.MapCalibrationType(calibrationTypeProxy);
			}
		}
	}
}
