/*
 * Calibration parameter types for the proxy layer; CPCV_CameraInformation is an alias sharing the
 * value 1 with CPT_CameraInformation.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public enum CalibrationParameterTypeProxy
    {
        CPT_IgnoreWarning = 0,
        CPT_CameraInformation = 1,
        CPCV_CameraInformation = CPT_CameraInformation
    }
}
