using Brimeto.Brasatec.Interfaces.SystemManagement;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.SystemManagement
{
    /// <summary>
    /// Abstract base class for a BRASATEC system status implementation.
    /// </summary>
    public abstract class BrasatecSystemStatusBase : IBrasatecSystemStatus
    {
        public InterfaceType InterfaceType
        {
            get { return InterfaceType.SystemStatus; }
        }
    }
}
