namespace Alrinor.Sdk.Common.Internal.Services
{
    using Public.Communication.Commands;

    /// <summary>
    /// Interface for preparing command playloads.
    /// </summary>
    internal interface IPayloadService
    {
        /// <summary>
        /// Prepares command payloads.
        /// </summary>
        /// <param name="command">The command.</param>
        /// <param name="parameters">Command parameters.</param>
        /// <returns>A collection of payloads.</returns>
        byte[] PreparePayload(string command, params string[] parameters);

        /// <summary>
        /// Prepares command payloads.
        /// </summary>
        /// <param name="command">The command.</param>
        /// <param name="parameters">Command parameters.</param>
        /// <returns>A collection of payloads.</returns>
        byte[] PreparePayload(ICommand command, params string[] parameters);
    }
}
