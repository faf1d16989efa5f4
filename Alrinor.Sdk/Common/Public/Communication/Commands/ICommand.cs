namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interface containing encoded ereader command.
    /// </summary>
    [ComVisible(true)]
    public interface ICommand
    {
        /// <summary>
        /// Gets encoded command value.
        /// </summary>
        string Value { get; }

        /// <summary>
        /// Gets command first parameter.
        /// </summary>
        string Parameter1 { get; }

        /// <summary>
        /// Gets command second parameter.
        /// </summary>
        string Parameter2 { get; }

        /// <summary>
        /// Gets command name.
        /// </summary>
        string Name { get; }
    }
}
