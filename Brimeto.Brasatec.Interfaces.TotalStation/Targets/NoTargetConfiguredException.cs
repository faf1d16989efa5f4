using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     Raised when the target is not available at the given time. E.g. the current target is set the 360?prism, but only retroreflektrorless measurement is possible.
    /// </summary>
    public class NoTargetConfiguredException : BrasatecException
    {

        /// <summary>
        /// Falls back to a fixed message when the caller gives none.
        /// </summary>
        public NoTargetConfiguredException() : this("No target configured") { }
        public NoTargetConfiguredException(String message) : base(message) { }
        /// <summary>
        /// Passes 0 as the extra base argument alongside the message and inner exception.
        /// </summary>
        public NoTargetConfiguredException(String message, Exception inner) : base(message, 0, inner) {
        }
    }
}
