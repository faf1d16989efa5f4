namespace Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse
{
    /// <summary>
    /// A device's answer as received, before parsing.
    /// </summary>
    internal interface IRawResponse
    {
    }
}
