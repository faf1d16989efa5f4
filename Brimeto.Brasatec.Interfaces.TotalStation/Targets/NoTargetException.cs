using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     Raised when no target was found.
    /// </summary>
    public class NoTargetException : BrasatecException
    {
        /// <summary>
        ///     Initializes a new <see cref="NoTargetException"/>
        /// </summary>
        public NoTargetException(String message) : base(message) { }
    }
}
