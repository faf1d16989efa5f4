namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// How a Bluetooth peer is named: by its address or by a COM port.
    /// </summary>
    public enum BluetoothParameterType
    {
        Address = 0,
        ComPort = 1,
    }
}
