using System;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Threading;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Connection;
using ConnectionState = Brimeto.Brasatec.Connection.ConnectionState;

namespace Brimeto.Brasatec.DriverCommon.Connection.Windows
{
  //Used to allow a single instance of a TCSIO driver to communicate over TCP/IP.
  public class TCPCommunicator : ITCPCommunicator
  {
    //The SensorBase of the driver this communicator is shared with.
    private readonly SensorBase _sensorBase;

    //The TcpClient currently being used to communicate with the driver
    private TcpClient _tcpClient;

    //The IP Address the TcpClient is attempting to connect to
    private string _ipAddress;

    //The Port the TcpClient is attempting to connect on
    private int _port;

    //Used to track the Thread that is listening for arriving TCP/IP socket data
    private Thread _listenerThread;

    //Used to track if connection is being cancelled 
    private bool _cancelConnect;

    //The ConnectionState of this instance of ITCPCommunicator. Implementation of ICommunicator. Changes to this will fire the ConnectionStateChangedEvent.
    public ConnectionState ConnectionState
    {
      // Reading the property returns the stored state without raising any event.
      get => _connectionState;
        private set
      {
        // The field is stored before the event fires, so handlers that read ConnectionState see
        // the new value. The event fires even when the value is unchanged.
        _connectionState = value;
        ConnectionStateChanged?.Invoke(this, new ConnectionStateChangedEventArgs(null, value));
      }
    }

    public string IpAddress
    {
      get => _ipAddress;
      set => _ipAddress = value;
    }

    public int Port
    {
      get => _port;
      set => _port = value;
    }

    //Stream used to read/write bytes to/from the TCPClient
    private BufferedStream _stream;

    //This implementation of ICommunicator. Used by SensorBase to subscribe to receiving new messages.
    public EventHandler<MessageReceivedArgs> MessageReceived { get; set; }

    //This implementation of ICommunicator. Used by SensorBase to subscribe to changes in connection state.
    public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

    //Tracks the connection state of this class
    private ConnectionState _connectionState;

    //This implementation of ITCPCommunicator. Used if any new driver should want to connect to a pre-defiend IP and Port.
    public TCPCommunicator(SensorBase sensorBase, string ipAddress, int port)
    {
      // DebugLog is called through this field in every method, so a null sensorBase throws here
      // and in all later calls.
      _sensorBase = sensorBase;
      _port = port;
      _ipAddress = ipAddress;
      _sensorBase.DebugLog("TCPCommunication", "TCPCommunicator {0} - {1}:{2}", GetHashCode(), ipAddress, port);
    }

    //This implementation of ITCPCommunicator. Used by an external driver that wants to create a new SharedTCPConnection. This signals to the driver that it shouldn't attempt to also call DiscoverSensor as well.
    public TCPCommunicator(SensorBase sensorBase)
    {
      _sensorBase = sensorBase;
      _sensorBase.DebugLog("TCPCommunication", "New TCPCommunicator {0}", GetHashCode());
    }

    //Cancels an ongoing attempt to connect
    public bool Connect()
    {
      _sensorBase.DebugLog("TCPCommunication", "Connect {0}:{1}", _ipAddress, _port);
      _cancelConnect = false;
      ConnectionState = ConnectionState.Connecting;

      try
      {
        _tcpClient = new TcpClient();
        _tcpClient.Connect(_ipAddress, _port);
        _stream = new BufferedStream(_tcpClient.GetStream());
      }
      catch (Exception e)
      {
        _sensorBase.DebugLog("TCPCommunication", "Connect exception:{0}", e.Message);
        ConnectionState = ConnectionState.Disconnected;
        return false;
      }

      _listenerThread = new Thread(ReadStreamData) { IsBackground = true };
      _listenerThread.Start();
      ConnectionState = ConnectionState.Connected;
      return true;
    }

    public bool CancelConnect()
    {
      _sensorBase.DebugLog("TCPCommunication", "CancelConnect");
      // Setting the flag before Disconnect makes the listener loop exit without reporting
      // Disconnected.
      _cancelConnect = true;
      return Disconnect();
    }

    //Disconnects this instance of ITCPCommunicator
    public bool Disconnect()
    {
      _sensorBase.DebugLog("TCPCommunication", "Disconnect");
      var returnValue = false; 

      //Close TcpClient
      try
      {
        // The flag is set before the socket closes, so the read that then fails or returns zero is
        // treated as a requested stop and not as a lost connection.
        _cancelConnect = true;
        if (_tcpClient != null)
        {
          _tcpClient.Close();
        }
        
        returnValue = true;
      }
      catch (Exception e)
      {
        _sensorBase.DebugLog("TCPCommunication", "Disconnect socket close exception:{0}", e.Message);
      }


      //Join thread
      try
      {
        // When no listener thread was started the field is null, the call throws, and the catch
        // logs it. A successful socket close has already set the result to true. The wait is
        // capped at 3000 ms, so a stuck reader cannot block Disconnect indefinitely.
        _listenerThread.Join(3000);
        _listenerThread = null;
        returnValue = true;
      }
      catch (Exception e)
      {
        _sensorBase.DebugLog("TCPCommunication", "Disconnect Join thread exception:{0}", e.Message);
      }

      return returnValue;
    }

    //Pushes message data to the currently connected TCPClient
    public void PushMessage(byte[] message)
    {
      try
      {
        // Writes to a closed or never created client are silently dropped. Write errors are only
        // logged, so callers never learn that a send failed.
        if (_tcpClient != null && _tcpClient.Connected)
        {
          _stream.Write(message, 0, message.Length);
          _stream.Flush();
        }
      }
      catch (Exception e)
      {
        _sensorBase.DebugLog("TCPCommunication", "Write Stream Exception:{0}", e.Message);
      }
    }

    /// <summary>
    /// Runs on the listener thread until the socket closes, a read fails, or a cancel is requested.
    /// It raises Disconnected only when the stop was not requested.
    /// </summary>
    private void ReadStreamData()
    {
      var firstLoop = true;
      // One buffer is reused for every read, so handlers must copy the first numBytesRead bytes
      // before returning.
      byte[] buffer = new byte[4096];

      //Loop back and block on reading connection until hit an exception or canceled
      while (!_cancelConnect)
      {
        if (firstLoop)
        {
          _sensorBase.DebugLog("TCPCommunication", "Listener Loop Start");
          firstLoop = false;
        }

        try
        {
          if (_tcpClient == null || !_tcpClient.Connected)
          {
            break;
          }

          // A single read returns whatever has arrived, from 1 to 4096 bytes, so one device
          // message may be split across several events.
          int numBytesRead = this._stream.Read(buffer, 0, 4096); //read stream data
          _stream.Flush();

          // A zero-byte read means the peer closed the connection gracefully.
          if (numBytesRead <= 0)
          {
            //The client has disconnected from the server
            if (!_cancelConnect)
            {
              ConnectionState = ConnectionState.Disconnected;
            }

            break;
          }

          //received message successfully
          if (MessageReceived != null)
          {
            // Handler exceptions are caught separately so a faulty subscriber does not end the
            // read loop.
            try
            {
              MessageReceived(this, new MessageReceivedArgs(buffer, numBytesRead));
            }
            catch (Exception exc)
            {
              _sensorBase.DebugLog("TCPCommunication", "Message Received Exception:{0}", exc.Message);
            }
          }
        }
        catch (Exception exc)
        {
          if (!_cancelConnect)
          {
            _sensorBase.DebugLog("TCPCommunication", "Read stream Exception:{0}", exc.Message);
          }

          break;
        }
      }

      // The state is set again after the loop, so a graceful peer close can raise Disconnected
      // twice.
      if (!_cancelConnect)
      {
        ConnectionState = ConnectionState.Disconnected;
      }

      _sensorBase.DebugLog("TCPCommunication", "Listener Loop exit");
    }
  }
}
