// ReSharper disable InconsistentNaming
namespace Brimeto.Types
{
    /// <summary>
    /// ParseString the string to deliver internal values
    /// </summary>
    internal interface ICalrivoTypeParseString
    {
        #region "   === Methods ==="
        // --- Serialization
        /// <summary>
        /// ParseString the string to deliver internal values
        /// </summary>
        /// <param name="value">
        /// </param>
        void ParseString(string value);
        #endregion
    }
}
