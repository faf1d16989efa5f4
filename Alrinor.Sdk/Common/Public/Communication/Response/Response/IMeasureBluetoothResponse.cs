namespace Alrinor.Sdk.Common.Public.Communication.Response.Response
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// A measurement answer of a Bluetooth device (distance, area or volume).
    /// </summary>
    [ComVisible(true)]
    public interface IMeasureBluetoothResponse : IResponse
    {
    }
}
