using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// One parameter of a connection; Type tells which of the derived interfaces it is.
    /// </summary>
    public interface IConnectionParameter
    {
        ConnectionParameterType Type { get; }
    }

    public interface IConnectionParameterSerialSettings : IConnectionParameter
    {
        int Port { get; set; }
    }

    public interface IConnectionParameterIPSettings : IConnectionParameter
    {
        string Host { get; set; }

        int Port { get; set; }

        ICommunicator Communicator { get; set; }
    }

    public interface IConnectionParameterWifiSettings : IConnectionParameterIPSettings
    {
    }

    public interface IConnectionParameterUSBSettings : IConnectionParameter
    {
        int VendorId { get; set; }

        int ProductId { get; set; }

        ICommunicator Communicator { get; set; }
    }

    public interface IConnectionParameterBluetoothSocketSettings : IConnectionParameter, IBluetoothSettings
    {
        ICommunicator Communicator { get; set; }

        string Name { get; }
    }

    public interface IConnectionParameterRadioCommonSettings : IConnectionParameter
    {
        string Name { get; }

        int Channel { get; set; }

        int ChannelMaximum { get; set; }

        int ChannelMinimum { get; set; }

        int NetworkId { get; set; }

        int NetworkIdMinimum { get; set; }

        int NetworkIdMaximum { get; set; }
    }

    public interface IConnectionParameterSerialNumber : IConnectionParameter
    {
        string SerialNumber { get; set; }
    }

    public interface IConnectionParameterPin : IConnectionParameter
    {
        string Pin { get; set; }
    }

    public interface IConnectionParameterPuk : IConnectionParameter
    {
        string Puk { get; set; }
    }

    public interface IConnectionParameterAndroidServiceSettings : IConnectionParameter
    {
        object Context { get; set; }

        string PackageName { get; set; }
    }

    public interface IConnectionParameterDiagnosticSettings : IConnectionParameter
    {
        void Set(string key, object value);
    }

    /// <summary>
    /// Bluetooth part of a connection: the peer, named by address or COM port.
    /// </summary>
    public interface IBluetoothSettings
    {
        IBluetoothParameter BluetoothParameter { get; set; }

        IBluetoothParameterAddress CreateBluetoothParameter(string address);

        IBluetoothParameterComPort CreateBluetoothParameter(int port);
    }

    public interface IBluetoothParameter
    {
        BluetoothParameterType Type { get; }
    }

    public interface IBluetoothParameterAddress : IBluetoothParameter
    {
        string Address { get; set; }
    }

    public interface IBluetoothParameterComPort : IBluetoothParameter
    {
        int Port { get; set; }
    }
}
