/*
 * Defines the binary request and response messages for a set of device operations: registering and
 * unregistering a client, trace settings, setting and reading the power state, setting a sync
 * time, and signalling sync clock availability. Each class reports a fixed function id, name,
 * interface id and default timeout, and the request and response of one operation return identical
 * values for all of these. ToBinaryStream writes the fields one after another, and
 * ParseBinaryStream reads them back in exactly that order, so the two methods of a class must
 * change together. Parsing sets Parsed to Complete only after every read succeeds; on an exception
 * it sets Failed and rethrows. Classes without fields write zero bytes and mark themselves
 * Complete without touching the reader.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;
namespace Brimeto.Core.XnpInternal
{
    /// <summary>
    /// Reply carrying a device's address, serial and name under function id 100. This class
    /// declares no ToBinaryStream or ParseBinaryStream override, so any byte handling it gets comes
    /// from DeviceResponse.
    /// </summary>
    [Response()]
    class RegisterClient_Response : DeviceResponse<RegisterClient_Response>
    {
		#region Public Variables
		
	    /// <summary>
	    /// Each setter replaces the stored field as a whole; nothing here validates or transforms
	    /// the value.
	    /// </summary>
	    public TU16 DeviceAddress { get { return _deviceAddress; } set { _deviceAddress = value; } }
	    public TU32 DeviceSerial { get { return _deviceSerial; } set { _deviceSerial = value; } }
	    public TStringA DeviceName { get { return _deviceName; } set { _deviceName = value; } }

	    #endregion
        
        #region Default Variables 

        /// <summary>
        /// Function id returned by Func_Id; the ids used in this file are 100, 104, 105, 106, 108,
        /// 109 and 110, each shared by one operation's request and response.
        /// </summary>
        public const byte Id = 100;

        /// <summary>
        /// DefaultValue only attaches metadata; the getter below decides the actual result.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "RegisterClient"; } }
        /// <summary>
        /// Every class in this file returns interface id 1.
        /// </summary>
        public override byte Func_InterfaceId { get { return 1; } }

        /// <summary>
        /// Explicit conversion of the integer 2 to TU16; across the file the timeouts are 2 for the
        /// client messages, 3 for trace, get-power and sync messages, and 30 for SetPowerState.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return (TU16)2; } }

		#endregion  

        // CTOR to init all members to default values
		public RegisterClient_Response()
		{
	       // Fills every field with a freshly constructed value, so a message built this way has
	       // all three fields set before anything reads them.
	       _deviceAddress = new TU16();
	       _deviceSerial = new TU32();
	       _deviceName = new TStringA();

		}
		
        // CTOR to init all members with provided values
		public RegisterClient_Response(TU16 deviceAddress, TU32 deviceSerial, TStringA deviceName)
		{
	       // Stores the arguments as given, with no checks; callers are responsible for passing
	       // usable values.
	       _deviceAddress = deviceAddress;
	       _deviceSerial = deviceSerial;
	       _deviceName = deviceName;

		}
		
		#region Private Variables
		
	    private TU16 _deviceAddress;
	    private TU32 _deviceSerial;
	    private TStringA _deviceName;

	    #endregion
    }

    /// <summary>
    /// Request under function id 104 that carries a trace mask, a trace channel and a TraceStream
    /// selector.
    /// </summary>
    [Request()]
    class TraceSettings_Request : DeviceRequest<TraceSettings_Request>
    {
		#region Public Variables
		
	    /// <summary>
	    /// These three properties map one-to-one onto the fields that ToBinaryStream writes and
	    /// ParseBinaryStream reads.
	    /// </summary>
	    public TU32 TraceMask { get { return _traceMask; } set { _traceMask = value; } }
	    public TU16 TraceChannel { get { return _traceChannel; } set { _traceChannel = value; } }
	    public TraceStream TraceStream { get { return _traceStream; } set { _traceStream = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 104;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "TraceSettings"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public TraceSettings_Request()
		{
	       _traceMask = new TU32();
	       _traceChannel = new TU16();
	       // The default stream is TraceStream.None, the enum member written with its full
	       // namespace.
	       _traceStream = Brimeto.Core.CommonTypes.TraceStream.None;

		}
		
        // CTOR to init all members with provided values
		public TraceSettings_Request(TU32 traceMask, TU16 traceChannel, TraceStream traceStream)
		{
	       _traceMask = traceMask;
	       _traceChannel = traceChannel;
	       _traceStream = traceStream;

		}
		
		#region Private Variables
		
	    private TU32 _traceMask;
	    private TU16 _traceChannel;
	    private Brimeto.Core.CommonTypes.TraceStream _traceStream;

	    #endregion
		
		#region Serialize

        /// <summary>
        /// Writes the mask first, then the channel, then the stream enum; ParseBinaryStream depends
        /// on this exact order, so inserting or reordering a field here breaks parsing of the bytes
        /// produced.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            // The catch rethrows with a bare throw, so the caller sees the original exception and
            // stack trace unchanged.
            try
            {
                _traceMask.ToBinaryStream(writer);
                _traceChannel.ToBinaryStream(writer);
                // The enum goes through CalrivoSerializeRoot.WriteEnum, so its byte encoding is
                // whatever that helper defines, and ReadEnum on the parsing side must stay its
                // counterpart.
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.CommonTypes.TraceStream>(_traceStream, writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the mask, the channel and the stream enum in the order ToBinaryStream writes them.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Globals.UnPack takes the field as an out argument and writes the value read from
                // the stream straight into it.
                Globals.UnPack(reader, out _traceMask);
                Globals.UnPack(reader, out _traceChannel);
                _traceStream = (Brimeto.Core.CommonTypes.TraceStream)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Brimeto.Core.CommonTypes.TraceStream>(reader));
                // Reached only after all three reads have returned, so Complete means every field
                // holds freshly parsed data.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                // Any read failure marks the message Failed before the exception continues upward;
                // fields filled by reads that completed earlier keep their new values.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Reply to TraceSettings with no fields, sharing id 104, name and timeout 3 with the request.
    /// </summary>
    [Response()]
    class TraceSettings_Response : DeviceResponse<TraceSettings_Response>
    {
        #region Default Variables 

        public const byte Id = 104;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "TraceSettings"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public TraceSettings_Response()
		{
		}
		
		#region Serialize

        /// <summary>
        /// Nothing to write; the message body is zero bytes long.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing from the stream and marks the message Complete.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Request under function id 105 carrying a client address and name; the UnregisterClient pair
    /// is the only one in this file whose IsInternal returns true.
    /// </summary>
    [Request()]
    class UnregisterClient_Request : DeviceRequest<UnregisterClient_Request>
    {
		#region Public Variables
		
	    public TU16 ClientAddress { get { return _clientAddress; } set { _clientAddress = value; } }
	    public TStringA ClientName { get { return _clientName; } set { _clientName = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 105;

        /// <summary>
        /// Returns true, which sets this message apart from every other request and response here.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal { get { return true; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "UnregisterClient"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)2; } }

		#endregion  

        // CTOR to init all members to default values
		public UnregisterClient_Request()
		{
	       _clientAddress = new TU16();
	       _clientName = new TStringA();

		}
		
        // CTOR to init all members with provided values
		public UnregisterClient_Request(TU16 clientAddress, TStringA clientName)
		{
	       _clientAddress = clientAddress;
	       _clientName = clientName;

		}
		
		#region Private Variables
		
	    private TU16 _clientAddress;
	    private TStringA _clientName;

	    #endregion
		
		#region Serialize

        /// <summary>
        /// Writes the address first, then the name, and parsing reads them in the same order.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                _clientAddress.ToBinaryStream(writer);
				_clientName.ToBinaryStream(writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads the address, then the name; if the name read throws, the address has
                // already been overwritten with the new value.
                Globals.UnPack(reader, out _clientAddress);
                Globals.UnPack(reader, out _clientName);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Reply to UnregisterClient with no fields; IsInternal returns true here as well, matching the
    /// request.
    /// </summary>
    [Response()]
    class UnregisterClient_Response : DeviceResponse<UnregisterClient_Response>
    {
        #region Default Variables 

        public const byte Id = 105;

        [DefaultValue(false)]
        public override bool IsInternal { get { return true; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "UnregisterClient"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)2; } }

		#endregion  

        // CTOR to init all members to default values
		public UnregisterClient_Response()
		{
		}
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing and reports Complete.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Request under function id 106 carrying a single DevicePowerState value.
    /// </summary>
    [Request()]
    class SetPowerState_Request : DeviceRequest<SetPowerState_Request>
    {
		#region Public Variables
		
	    public DevicePowerState DevicePowerState { get { return _devicePowerState; } set { _devicePowerState = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 106;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "SetPowerState"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        /// <summary>
        /// At 30 this is the longest default timeout in the file, ten times the 3 used by
        /// GetPowerState.
        /// </summary>
        public override TU16 DefaultTimeOut { get { return (TU16)30; } }

		#endregion  

        // CTOR to init all members to default values
		public SetPowerState_Request()
		{
	       // Defaults to DevicePowerState.None until a caller sets the state.
	       _devicePowerState = Brimeto.Core.XnpInternal.DevicePowerState.None;

		}
		
        // CTOR to init all members with provided values
		public SetPowerState_Request(DevicePowerState devicePowerState)
		{
	       _devicePowerState = devicePowerState;

		}
		
		#region Private Variables
		
	    private DevicePowerState _devicePowerState;

	    #endregion
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // The whole body is one enum written through CalrivoSerializeRoot.WriteEnum.
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.XnpInternal.DevicePowerState>(_devicePowerState, writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // ReadEnum's result is cast back to DevicePowerState and stored; Complete follows
                // only if this read succeeds.
                _devicePowerState = (DevicePowerState)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader));
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Reply to SetPowerState carrying one DevicePowerState, with the same byte layout as the
    /// request because both use the same WriteEnum and ReadEnum calls.
    /// </summary>
    [Response()]
    class SetPowerState_Response : DeviceResponse<SetPowerState_Response>
    {
		#region Public Variables
		
	    public DevicePowerState DevicePowerState { get { return _devicePowerState; } set { _devicePowerState = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 106;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "SetPowerState"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)30; } }

		#endregion  

        // CTOR to init all members to default values
		public SetPowerState_Response()
		{
	       // Starts at DevicePowerState.None, which stays in place until ParseBinaryStream or a
	       // setter replaces it.
	       _devicePowerState = Brimeto.Core.XnpInternal.DevicePowerState.None;

		}
		
        // CTOR to init all members with provided values
		public SetPowerState_Response(DevicePowerState devicePowerState)
		{
	       _devicePowerState = devicePowerState;

		}
		
		#region Private Variables
		
	    private DevicePowerState _devicePowerState;

	    #endregion
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.XnpInternal.DevicePowerState>(_devicePowerState, writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // A failure inside ReadEnum marks the message Failed, leaves the previous state
                // value in place and rethrows.
                _devicePowerState = (DevicePowerState)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader));
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Request under function id 108 with no fields; the state itself comes back in
    /// GetPowerState_Response.
    /// </summary>
    [Request()]
    class GetPowerState_Request : DeviceRequest<GetPowerState_Request>
    {
        #region Default Variables 

        public const byte Id = 108;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "GetPowerState"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public GetPowerState_Request()
		{
		}
		
		#region Serialize

        /// <summary>
        /// Writes zero bytes, since the request carries no data.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Reply under id 108 carrying the power state as one enum, with the same encoding as both
    /// SetPowerState messages.
    /// </summary>
    [Response()]
    class GetPowerState_Response : DeviceResponse<GetPowerState_Response>
    {
		#region Public Variables
		
	    public DevicePowerState DevicePowerState { get { return _devicePowerState; } set { _devicePowerState = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 108;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "GetPowerState"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public GetPowerState_Response()
		{
	       // Defaults to DevicePowerState.None, so a response that has not yet been parsed reports
	       // None.
	       _devicePowerState = Brimeto.Core.XnpInternal.DevicePowerState.None;

		}
		
        // CTOR to init all members with provided values
		public GetPowerState_Response(DevicePowerState devicePowerState)
		{
	       _devicePowerState = devicePowerState;

		}
		
		#region Private Variables
		
	    private DevicePowerState _devicePowerState;

	    #endregion
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.XnpInternal.DevicePowerState>(_devicePowerState, writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Replaces the default None with the value read from the stream, then marks the
                // message Complete.
                _devicePowerState = (DevicePowerState)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader));
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Request under function id 109 carrying a sync mode, a TSyncTime value and a capture timeout.
    /// </summary>
    [Request()]
    class SetSyncTime_Request : DeviceRequest<SetSyncTime_Request>
    {
		#region Public Variables
		
	    public SyncMode SyncMode { get { return _syncMode; } set { _syncMode = value; } }
	    public TSyncTime Time { get { return _time; } set { _time = value; } }
	    /// <summary>
	    /// CaptureTimeout is sent as a TU32, separate from DefaultTimeOut, which is a TU16 constant
	    /// of the message class.
	    /// </summary>
	    public TU32 CaptureTimeout { get { return _captureTimeout; } set { _captureTimeout = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 109;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "SetSyncTime"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public SetSyncTime_Request()
		{
	       // Each field receives a default-constructed value, so serializing a freshly built
	       // request writes defaults rather than failing on an unset field.
	       _syncMode = new SyncMode();
	       _time = new TSyncTime();
	       _captureTimeout = new TU32();

		}
		
        // CTOR to init all members with provided values
		public SetSyncTime_Request(SyncMode syncMode, TSyncTime time, TU32 captureTimeout)
		{
	       // Stores the three arguments without checks; ToBinaryStream later calls methods on the
	       // time and timeout objects it holds.
	       _syncMode = syncMode;
	       _time = time;
	       _captureTimeout = captureTimeout;

		}
		
		#region Private Variables
		
	    private SyncMode _syncMode;
	    private TSyncTime _time;
	    private TU32 _captureTimeout;

	    #endregion
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Write order is sync mode enum, then time, then capture timeout, and
                // ParseBinaryStream mirrors this sequence.
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Brimeto.Core.XnpInternal.SyncMode>(_syncMode, writer);
                _time.ToBinaryStream(writer);
                _captureTimeout.ToBinaryStream(writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads the mode first, matching the first value ToBinaryStream writes.
                _syncMode = (SyncMode)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<SyncMode>(reader));
                // The time is unpacked through the Brimeto.Types Globals type, the same one the
                // other messages use in short form.
                Brimeto.Types.Globals.UnPack(reader, out _time);
                // Capture timeout is the last field, so Complete below is set only after the whole
                // message has been consumed.
                Brimeto.Types.Globals.UnPack(reader, out _captureTimeout);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                // Marks the request Failed and rethrows; mode or time values already read stay in
                // the fields.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Reply to SetSyncTime with no fields, carrying the same id 109 and timeout 3.
    /// </summary>
    [Response()]
    class SetSyncTime_Response : DeviceResponse<SetSyncTime_Response>
    {
        #region Default Variables 

        public const byte Id = 109;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "SetSyncTime"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public SetSyncTime_Response()
		{
		}
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing and marks the reply Complete.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }

    /// <summary>
    /// Request under function id 110 carrying one TBool flag, Available.
    /// </summary>
    [Request()]
    class SyncClockAvailable_Request : DeviceRequest<SyncClockAvailable_Request>
    {
		#region Public Variables
		
	    public TBool Available { get { return _available; } set { _available = value; } }

	    #endregion
        
        #region Default Variables 

        public const byte Id = 110;

        [DefaultValue(false)]
        public override bool IsInternal { get { return false; } }
        
        public override byte Func_Id { get { return Id; } }
        public override string Func_Name { get { return "SyncClockAvailable"; } }
        public override byte Func_InterfaceId { get { return 1; } }

        public override TU16 DefaultTimeOut { get { return (TU16)3; } }

		#endregion  

        // CTOR to init all members to default values
		public SyncClockAvailable_Request()
		{
	       // Defaults to a freshly constructed TBool, which keeps ToBinaryStream from running on
	       // an unset field.
	       _available = new TBool();

		}
		
        // CTOR to init all members with provided values
		public SyncClockAvailable_Request(TBool available)
		{
	       _available = available;

		}
		
		#region Private Variables
		
	    private TBool _available;

	    #endregion
		
		#region Serialize

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // The whole body is this one flag, written in its own TBool encoding.
                _available.ToBinaryStream(writer);
            }
            catch (Exception __E)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads the flag back with the same Globals.UnPack used for the other scalar
                // fields; success sets Complete, failure sets Failed and rethrows.
                Globals.UnPack(reader, out _available);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception __E)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
  		#endregion
    }
}
