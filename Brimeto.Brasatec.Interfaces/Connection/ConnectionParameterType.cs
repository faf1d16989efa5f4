namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// Kind of a connection parameter. Callers spell some members in more than one way; each
    /// spelling has the value of the member it stands for.
    /// </summary>
    public enum ConnectionParameterType
    {
        SerialSettings = 1,
        Serial = SerialSettings,
        IPSettings = 2,
        IP = IPSettings,
        TCPIPSettings = IPSettings,
        WifiSettings = 3,
        Wifi = WifiSettings,
        USBSettings = 4,
        UsbDevice = USBSettings,
        BluetoothSocketSettings = 5,
        BluetoothSocket = BluetoothSocketSettings,
        BluetoothSettings = BluetoothSocketSettings,
        RadioCommon = 6,
        RadioSettings = RadioCommon,
        RadioCommonSettings = RadioCommon,
        SerialNumber = 7,
        SerialNumberSettings = SerialNumber,
        Pin = 8,
        PinSettings = Pin,
        Puk = 9,
        PukSettings = Puk,
        Diagnostic = 10,
        DiagnosticSettings = Diagnostic,
        AndroidService = 11,
        HardwareID = 12,
        ModelName = 13,
        MacAddress = 14,
        ComPorts = 15,
        BaudRate = 16,
    }
}
