using System;

namespace Brimeto.Brasatec.Interfaces.Power
{
    /// <summary>
    /// The sensor now runs from another power source.
    /// </summary>
    public class PowerSourceEventArgs : EventArgs
    {
        public PowerSourceEventArgs(IPowerSource powerSource)
        {
            PowerSource = powerSource;
        }

        public IPowerSource PowerSource { get; private set; }
    }
}
