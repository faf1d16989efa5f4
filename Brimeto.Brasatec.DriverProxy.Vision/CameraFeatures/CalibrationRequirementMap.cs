/*
 * Pairs CalibrationRequirementType values with their proxy counterparts through the MappingTable
 * base. Its Fill override adds no pairs of its own.
 */
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace CameraFeatures
{
    internal class CalibrationRequirementMap : MappingTable<CalibrationRequirementMap, CalibrationRequirementType, CalibrationRequirementTypeProxy>
    {
        protected override void Fill()
        {

        }

        public ICalibrationRequirement CreateRequirement(ICalibrationRequirementProxy calibrationRequirementProxy)
        {
            calibrationRequirementProxy.getType();
            throw new ArgumentOutOfRangeException();
        }

    }
}
