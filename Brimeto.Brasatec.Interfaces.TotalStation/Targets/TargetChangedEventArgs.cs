using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     Provides data for the <see cref="IBrasatecTargets.CurrentTargetChanged"/> event.
    /// </summary>
    public class TargetChangedEventArgs : EventArgs
    {
        /// <summary>
        ///     Initializes an instance of the <see cref="TargetChangedEventArgs"/> class.
        /// </summary>
        /// <param name="target">The target which changed.</param>
        public TargetChangedEventArgs(ITarget target)
        {
            // Stored without a null check, so handlers should not assume a target is present.
            Target = target;
        }

        /// <summary> Gets the current target of the instrument </summary>
        public ITarget Target { get; private set; }
    }
}
