using System;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>
    /// Defines the base resolution for a given <see cref="IBrasatecScanner"/>.
    /// </summary>
    public interface IScanResolution : IEquatable<IScanResolution>
    {
        /// <summary>
        /// Gets the <see cref="ResolutionType"/> for the given <see cref="IScanResolution"/>.
        /// </summary>
        /// <remarks>
        /// You should use the appropriate casting (using the C# keyword <c>as</c> or <c>is</c>) to have access to
        /// specific properties of the derived class.
        /// </remarks>
        ResolutionType ResolutionType { get; }
    }
}
