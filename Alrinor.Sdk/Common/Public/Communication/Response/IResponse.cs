namespace Alrinor.Sdk.Common.Public.Communication.Response
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// A parsed answer of a device.
    /// </summary>
    [ComVisible(true)]
    public interface IResponse
    {
    }
}
