namespace Alrinor.Sdk.Common.Internal.Communication.Response
{
    using Public.Communication.Response;
    using RawResponse;

    /// <summary>
    /// Turns a device's raw answer into a response.
    /// </summary>
    internal interface IResponseService
    {
        IResponse Parse(IRawResponse rawResponse, ResponseContext context);
    }
}
