namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// How a sensor is reached. Callers spell some members in more than one way; each spelling
    /// has the value of the member it stands for.
    /// </summary>
    public enum ConnectionType
    {
        None = 0,
        Serial = 1,
        SerialPort = Serial,
        USBDirect = 2,
        Usb = USBDirect,
        Bluetooth = 3,
        BluetoothSocket = 4,
        TCPIP = 5,
        TCP_IP = TCPIP,
        Wifi = 6,
        WiFi = Wifi,
        LocalRadio = 7,
        BrimetoRadio = LocalRadio,
        LocalRadioSocket = 8,
        Ble = 9,
        Mock = 10,
        Cirronet2400MHz = LocalRadio,
        TcpIpConnection = TCPIP,
        TCP = TCPIP,
        IP = TCPIP,
        SerialConnection = Serial,
        BluetoothConnection = Bluetooth,
    }
}
