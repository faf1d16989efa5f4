using Brimeto.Brasatec.Interfaces.KeyValueChange;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.KeyValueChange
{
    /// <summary>
    /// Abstract base class for a BRASATEC key/value change implementation.
    /// </summary>
    public abstract class BrasatecKeyValueChangeBase : IBrasatecKeyValueChange
    {
        public InterfaceType InterfaceType
        {
            get { return InterfaceType.KeyValueChange; }
        }
    }
}
