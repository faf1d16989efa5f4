using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// A byte channel to a device that the application opens for the driver.
    /// </summary>
    public interface ICommunicator
    {
        ConnectionState ConnectionState { get; }

        bool Connect();

        bool CancelConnect();

        bool Disconnect();

        void PushMessage(byte[] message);

        EventHandler<MessageReceivedArgs> MessageReceived { get; set; }

        event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;
    }

    /// <summary>
    /// A communicator over a serial port.
    /// </summary>
    public interface ISerialCommunicator : ICommunicator
    {
        int Port { get; set; }

        void SetSerialParameter(int baudrate, int databit, int stopbit, char parity);

        void SetBreak(bool on);

        void SetDTR(bool on);

        void SetRTS(bool on);
    }

    /// <summary>
    /// A communicator over TCP.
    /// </summary>
    public interface ITCPCommunicator : ICommunicator
    {
        string IpAddress { get; set; }

        int Port { get; set; }
    }
}
