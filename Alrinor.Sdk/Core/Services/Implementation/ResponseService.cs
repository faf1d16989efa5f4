using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Public.Communication.Response;
using NLog;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// Hands a raw answer to the parsers in their order; the first that can read it gives the
    /// response. An answer that no parser reads gives null.
    /// </summary>
    internal class ResponseService : IResponseService
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly IEnumerable<IResponseParser> _parsers;

        public ResponseService(IEnumerable<IResponseParser> parsers)
        {
            _parsers = parsers;
        }

        public IResponse Parse(IRawResponse rawResponse, ResponseContext context)
        {
            foreach (var parser in _parsers)
            {
                if (parser.TryParse(rawResponse, out var response, context))
                {
                    return response;
                }
            }
            Logger.Warn($"No parser for response {rawResponse}");
            return null;
        }
    }
}
