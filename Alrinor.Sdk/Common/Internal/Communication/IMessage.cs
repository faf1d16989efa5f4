namespace Alrinor.Sdk.Common.Internal.Communication
{
    /// <summary>
    /// One message received from a device.
    /// </summary>
    internal interface IMessage
    {
        byte[] Data { get; }

        string Sender { get; }
    }
}
