namespace Alrinor.Sdk.Common.Internal.Communication.Response
{
    using Public.Communication.Response;
    using RawResponse;

    /// <summary>
    /// Parses the raw answers of one kind.
    /// </summary>
    internal interface IResponseParser
    {
        bool TryParse(IRawResponse rawResponse, out IResponse result, ResponseContext context);
    }
}
