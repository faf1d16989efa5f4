/*
 * Translates calibration requirements for total stations between the proxy layer and the domain
 * interfaces. Fill registers two type pairs, slope distance and vertical angle, in the mapping
 * table. ToCalibrationRequirement switches on the proxy requirement's type, narrows it to the
 * matching proxy interface and builds a domain requirement from its minimum and maximum bounds.
 */
using System;

namespace TotalStationCalibration
{
	internal class CalibrationRequirementMapper : Brimeto.Brasatec.DriverCommon.MappingTable<CalibrationRequirementMapper, Brimeto.Brasatec.Interfaces.Calibration.CalibrationRequirementType, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy>
	{
		/// <summary>
		/// Registers each total station requirement type with its proxy counterpart; only these two
		/// pairs are added here.
		/// </summary>
		protected override void Fill()
		{
			Add(Brimeto.Brasatec.Interfaces.TotalStation.Calibration.CalibrationRequirementTypeTotalstation.SlopeDistance, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy.SlopeDistance );
			Add(Brimeto.Brasatec.Interfaces.TotalStation.Calibration.CalibrationRequirementTypeTotalstation.VerticalAngle, Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy.VerticalAngle );
		}

		public Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement ToCalibrationRequirement(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationRequirementProxy calibrationRequirementProxy)
		{
			// The proxy type decides which narrowed proxy interface is fetched, and both branches
			// pass min and max to the domain constructor unchanged and in that order.
			switch (calibrationRequirementProxy.getType()) {
				case Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy.VerticalAngle: {
					Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICalibrationRequirementVerticalAngleProxy calibrationRequirementVerticalAngle = Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICalibrationRequirementVerticalAngleProxy.getCalibrationRequirementVerticalAngle(calibrationRequirementProxy);
					return new Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration.CalibrationRequirementVerticalAngle(calibrationRequirementVerticalAngle.getVerticalAngleMin(), calibrationRequirementVerticalAngle.getVerticalAngleMax());
				}
				case Brimeto.Brasatec.DriverProxy.Common.Wrapper.CalibrationRequirementTypeProxy.SlopeDistance: {
					Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICalibrationRequirementSlopeDistanceProxy calibrationRequirementSlopeDistance = Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.ICalibrationRequirementSlopeDistanceProxy.getCalibrationRequirementSlopeDistance(calibrationRequirementProxy);
					return new Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration.CalibrationRequirementSlopeDistance(calibrationRequirementSlopeDistance.getSlopeDistanceMin(), calibrationRequirementSlopeDistance.getSlopeDistanceMax());
				}
            }
			// Any proxy type other than the two handled cases ends here with an exception rather
			// than a null result.
			throw new ArgumentOutOfRangeException();
		}
	}
}
