/*
 * Tilt sensor calibration states; TSC_Calibrated is 0, so a default-initialised value reads as
 * calibrated.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public enum TiltSensorCalibrationStateProxy
    {
        TSC_Calibrated,
        TSC_NeedsTiltCalibration,
        TSC_NeedsMagnetometerCalibration,
        TSC_NeedsMagnetometerAlignment,
        TSC_CalibrationExpired,
    }
}
