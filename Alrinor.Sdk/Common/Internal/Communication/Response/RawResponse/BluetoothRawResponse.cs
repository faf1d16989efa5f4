/*
 * Wraps a read-only map from key to raw bytes as a raw response, and renders only its keys as
 * text.
 */
namespace Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse
{
    using System.Collections.Generic;
    using System.Linq;

    internal class BluetoothRawResponse : IRawResponse
    {
        #region Constructors

        public BluetoothRawResponse(IReadOnlyDictionary<string, byte[]> keyByteData)
        {
            this.KeyByteData = keyByteData;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Gets the data.
        /// </summary>
        /// <value>
        /// The data.
        /// </value>
        public IReadOnlyDictionary<string, byte[]> KeyByteData { get; }

        #endregion

        #region Public Methods and Operators

        public override string ToString()
        {
            // A null map or a map with no keys prints the base type name followed by " empty".
            // Otherwise the keys are concatenated in enumeration order with comma separators.
            return this.KeyByteData?.Keys.Any() != true ? base.ToString() + " empty" : this.KeyByteData.Keys.Aggregate((a, b) => a + ", " + b + ",");
        }

        #endregion
    }
}
