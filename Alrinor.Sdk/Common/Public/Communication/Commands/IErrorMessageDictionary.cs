namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interface provides helper function to lookup description for given error message.
    /// </summary>
    [ComVisible(true)]
    public interface IErrorMessageDictionary
    {
        /// <summary>
        /// Finds description based on the given exception message.
        /// </summary>
        /// <param name="key">Exception message as a key to look for.</param>
        /// <returns>Exception description.</returns>
        string GetExceptionMessage(string key);
    }
}
