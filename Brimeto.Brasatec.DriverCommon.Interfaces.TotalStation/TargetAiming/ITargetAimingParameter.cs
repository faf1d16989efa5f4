namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming
{
}
