/*
 * Holds one raw Wi-Fi payload as bytes and prints it as UTF-8 text.
 */
namespace Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse
{
    using Common.Internal.Extensions;

    internal class WifiRawResponse : IRawResponse
    {
        #region Constructors

        public WifiRawResponse(byte[] data)
        {
            this.Data = data;
        }

        #endregion

        #region Properties

        public byte[] Data { get; }

        #endregion

        #region Public Methods and Operators

        public override string ToString()
        {
            // Only a null Data, or a null result from the conversion, falls back to the type name
            // plus " empty".
            return this.Data?.ToUtf8String() ?? base.ToString() + " empty";
        }

        #endregion
    }
}
