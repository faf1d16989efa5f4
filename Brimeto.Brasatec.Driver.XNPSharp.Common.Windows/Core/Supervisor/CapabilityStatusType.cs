namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Only Valid means the capability can be used; 0x02 and 0x03 both mark an invalid capability
    /// and differ in which calibration restores it.
    /// </summary>
    internal enum CapabilityStatusType : byte
    {
        None = 0x00, // Capability is not present
        Valid = 0x01, // Capability is present and found to be valid
        FactoryCalibration = 0x02, // Capability is present but invalid, Certificate must be restored via factory Calibration
        UserCalibration = 0x03, // Capability is present but invalid, Certificate must be restored via user calibration
    }
}
