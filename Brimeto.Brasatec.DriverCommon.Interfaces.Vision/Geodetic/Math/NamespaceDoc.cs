using System;

namespace Brimeto.Geodetic.Math
{
    /// <summary>
    /// Math namespace documentation.
    /// </summary>
    [CLSCompliant(true)]
    public class NamespaceDoc
    {
    }
}
