/*
 * Names the automatic actions the proxy layer can request, numbered from zero in declaration
 * order.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    public enum AutomaticActionProxy
    {
        AA_ChangeFace,
        AA_Measure,
        AA_AimToTarget,
        AA_CalibrateTilt,
        AA_Initiate,
        AA_ApplyResult
    }
}
