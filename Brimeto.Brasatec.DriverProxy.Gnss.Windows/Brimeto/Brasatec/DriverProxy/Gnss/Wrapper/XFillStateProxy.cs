/*
 * Has the same three states and numbering as XFillRTXStateProxy, but is a separate type.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public enum XFillStateProxy
    {
        XFillState_NotReady,
        XFillState_Ready,
        XFillState_Running,
    }
}
