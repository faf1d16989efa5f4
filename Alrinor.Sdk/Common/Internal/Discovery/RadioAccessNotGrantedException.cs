namespace Alrinor.Sdk.Common.Internal.Discovery
{
    using System;

    /// <summary>
    /// The operating system refused access to a radio interface.
    /// </summary>
    internal class RadioAccessNotGrantedException : Exception
    {
        internal RadioAccessNotGrantedException(string message) : base(message)
        {
        }
    }
}
