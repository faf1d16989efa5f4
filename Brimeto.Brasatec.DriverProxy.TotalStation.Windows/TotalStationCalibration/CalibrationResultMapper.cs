/*
 * Converts the calibration results reported by a proxied calibration step into domain result
 * objects for total stations. The class hands the sensor and step proxy straight to its
 * CalibrationStepResult base and supplies only MapResults. MapResults walks the result vector and
 * yields one domain object for each result whose type it recognises.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace TotalStationCalibration
{
	internal class CalibrationResultMapper : CalibrationStepResult
	{
		public CalibrationResultMapper(ProxySensor proxySensor, Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationStepProxy proxyObject) : base(proxySensor, proxyObject)
		{
		}

		/// <summary>
		/// Runs lazily as an iterator, so the vector is read only while the caller enumerates.
		/// Results of any type other than the three checked are skipped without error, so the
		/// output can be shorter than the input.
		/// </summary>
		protected override IEnumerable<ICalibrationResult> MapResults ( ICalibrationResultVector calibrationResults )
		{
			foreach (ICalibrationResultProxy calibrationResultProxy in calibrationResults ) {
				// Each matching result is first narrowed to its specific proxy interface by the
				// static getter, and then its angle values are copied into the domain object.
				if (calibrationResultProxy.getCalibrationResultType() == CalibrationResultTypeProxy.TotalstationCollimationError) {
					ICalibrationResultCollimationErrorProxy calibrationResultCollimationErrorProxy = ICalibrationResultCollimationErrorProxy.getCalibrationResultCollimationError(calibrationResultProxy);
					yield return new CalibrationResultCollimationError(calibrationResultCollimationErrorProxy.getCollimationError().getHorizontalAngle(), calibrationResultCollimationErrorProxy.getCollimationError().getVerticalAngle());
				}
				// These are separate ifs, so the type is read again for each check; at most one
				// branch yields as long as the type stays the same between calls.
				if (calibrationResultProxy.getCalibrationResultType() == CalibrationResultTypeProxy.TotalstationTrunnionAxisError) {
					ICalibrationResultTrunnionAxisErrorProxy calibrationResultTrunnionAxisErrorProxy = ICalibrationResultTrunnionAxisErrorProxy.getCalibrationResultTrunnionAxisError(calibrationResultProxy);
					// The trunnion axis error carries a single angle.
					yield return new CalibrationResultTrunnionAxisError(calibrationResultTrunnionAxisErrorProxy.getTrunnionAxisError().getAngle());
				}
				if (calibrationResultProxy.getCalibrationResultType() == CalibrationResultTypeProxy.TotalstationGHPLCollimationError) {
					ICalibrationResultGHPLCollimationErrorProxy calibrationResultGHPLCollimationErrorProxy = ICalibrationResultGHPLCollimationErrorProxy.getCalibrationResultGHPLCollimationError(calibrationResultProxy);
					// The GHPL proxy result becomes a
					// CalibrationResultGreenHighPowerLaserCollimationError, again taking the
					// horizontal angle first and the vertical angle second.
					yield return new CalibrationResultGreenHighPowerLaserCollimationError(calibrationResultGHPLCollimationErrorProxy.getGHPLCollimationError().getHorizontalAngle(), calibrationResultGHPLCollimationErrorProxy.getGHPLCollimationError().getVerticalAngle());
				}
			}
		}
	}
}
