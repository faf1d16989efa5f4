namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.Threading.Tasks;

    /// <summary>
    /// Tells a command executor when the answer to a command has arrived.
    /// </summary>
    internal interface ITransmissionHandler
    {
        event EventHandler TransmissionFinished;

        Task TransmissionStart(string command, TimeSpan timeout);
    }
}
