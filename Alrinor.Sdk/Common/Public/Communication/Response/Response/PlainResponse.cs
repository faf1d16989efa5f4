using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
    /// <summary>
    /// A response model containing plain response.
    /// </summary>
    [ComVisible(true)]
    public sealed class PlainResponse : ResponseBase
    {
        /// <summary>Constructor.</summary>
        /// <param name="rawResponse">Raw response.</param>
        internal PlainResponse(string rawResponse)
            : base(rawResponse)
        {
            // The raw answer is kept twice: once in the protected RawResponse and once in this
            // public property, which is the only public way to read it.
            Response = rawResponse;
        }

        /// <summary>
        /// Raw device answer.
        /// </summary>
        public string Response { get; }
    }
}
