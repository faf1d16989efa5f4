namespace Alrinor.Sdk.Common.Internal.Update
{
    using System.Runtime.InteropServices;
    using Communication.Response.RawResponse;
    using Public.Update;

    /// <summary>
    /// Describes a response for an compact yeti sybcommand.
    /// Is needed for a transfer of an update result to the external client.
    /// </summary>
    [ComVisible(true)]
    public interface IYetiTransmitResponse
    {
        /// <summary>
        /// Gets the raw answer.
        /// </summary>
        string RawResponse { get; }

        /// <summary>
        /// Gets the command send.
        /// </summary>
        string Command { get; }

        /// <summary>
        /// Gets the Actual answer expected.
        /// </summary>
        string ActualResponse { get; }

        /// <summary>
        /// Gets a value indicating whether transmit was successful.
        /// </summary>
        bool Successful { get; }

        /// <summary>
        /// Gets the cause of the failed transmission.
        /// </summary>
        YetiTransmitFailCause FailCause { get; }
    }
}
