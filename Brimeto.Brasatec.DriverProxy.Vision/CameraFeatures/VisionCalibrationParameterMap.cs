/*
 * Extends the common calibration parameter map with one vision-specific pair, CameraInformation.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;

namespace CameraFeatures
{
    internal class VisionCalibrationParameterMap : CalibrationParameterMap
    {
        protected override void Fill()
        {
            // Filling the base table first puts all common pairs in place before the vision entry
            // is added.
            base.Fill();
            base.Add(CalibrationParameterTypeVision.CameraInformation, CalibrationParameterTypeProxy.CPCV_CameraInformation);
        }
    }
}
