using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     raised when current target is not the one that has the target id.
    /// </summary>
    public class WrongTargetIdException : BrasatecException
    {
        /// <summary>
        ///     Initializes a new <see cref="WrongTargetIdException"/>
        /// </summary>
        public WrongTargetIdException(String message) : base(message) { }
    }
}
