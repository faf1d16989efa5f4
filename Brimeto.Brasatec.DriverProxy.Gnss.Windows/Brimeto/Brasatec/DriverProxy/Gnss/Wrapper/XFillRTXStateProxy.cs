/*
 * Three implicitly numbered states: NotReady 0, Ready 1, Running 2. The default value is NotReady.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public enum XFillRTXStateProxy
    {
        XFillRTXState_NotReady,
        XFillRTXState_Ready,
        XFillRTXState_Running,
    }
}
