/*
 * Proxy-side battery levels, numbered zero to three from unknown through critical.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public enum BatteryStateProxy
    {
        BS_Unknown,
        BS_Ok,
        BS_Low,
        BS_Critical
    }
}
