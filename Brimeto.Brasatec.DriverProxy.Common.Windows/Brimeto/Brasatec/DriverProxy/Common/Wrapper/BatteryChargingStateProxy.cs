/*
 * Proxy-side battery charging states, with a value for devices that do not report charging.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public enum BatteryChargingStateProxy
    {
        BCS_NotSupported,
        BCS_Charging,
        BCS_NotCharging
    }
}
