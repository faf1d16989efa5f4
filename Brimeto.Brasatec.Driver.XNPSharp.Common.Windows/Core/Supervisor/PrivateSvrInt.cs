/*
 * Defines six server-to-client event messages for log, network, server, state-change, session and
 * device power-state notifications. Each event reports a distinct byte Id from 2 to 7 through
 * Func_Id, along with a display name, an IsInternal value of false and the same Func_InterfaceId
 * of 255. Where a class overrides ToBinaryStream, it writes its fields in a fixed order. Enums go
 * through CalrivoSerializeRoot and compound values through their own ToBinaryStream.
 * ParseBinaryStream reads the fields back in exactly that order with ReadEnum and Globals.UnPack,
 * then sets Parsed to Complete, or to Failed before rethrowing on any exception. Reordering one
 * side without the other shifts every later field.
 */
using System;
using System.Linq;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.XnpInternal;

namespace Brimeto.Core.Supervisor
{
    ////// Log_Event class
    ////// This event is used to forward XNP Log events to an Event subscriber running as a Client. 
    ////// It carries an XNP header followed by a payload blob.
    [DeviceEvent]
    class Log_Event : DeviceEventFromServer<Log_Event>
    {
        /// <summary>
        /// Wire identifier for this event, returned by Func_Id like the Ids of the other events in
        /// this file.
        /// </summary>
        public const byte Id = 2;

        public Log_Event()
        {
            // Default construction gives a non-null header and blob, so ToBinaryStream can run on
            // a fresh event before any payload is assigned.
            XnpHeadData = new XnpHeader();
            PayloadData = new TBlob();
        }

        /// <summary>
        /// Stores the given references as they are; if either is null, ToBinaryStream throws a
        /// NullReferenceException when it dereferences that member.
        /// </summary>
        public Log_Event(XnpHeader xnpHeadData, TBlob payloadData)
        {
            this.XnpHeadData = xnpHeadData;
            this.PayloadData = payloadData;
        }

        private XnpHeader xnpHeadData;

        public XnpHeader XnpHeadData
        {
            get { return xnpHeadData; }
            set { xnpHeadData = value; }
        }

        private TBlob payloadData;

        public TBlob PayloadData
        {
            get { return payloadData; }
            set { payloadData = value; }
        }


        public override byte Func_Id
        {
            get { return Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "Log"; }
        }

        public override byte Func_InterfaceId
        {
            // The value 255 is fixed rather than taken from any field, and every event in this
            // file returns the same value.
            get { return 255; }
        }


        /// <summary>
        /// Writes the header first and the payload blob second; ParseBinaryStream reads them in the
        /// same order, so the two methods must change together.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.XnpHeadData.ToBinaryStream(writer);
                this.PayloadData.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                // The catch only rethrows, keeping the original stack; any bytes already written
                // before the failure stay in the writer's stream.
                throw;
            }
        }

        /// <summary>
        /// Unpacks straight into the backing fields through out parameters, bypassing the property
        /// setters.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<XnpHeader>(reader, out xnpHeadData);
                Globals.UnPack<TBlob>(reader, out payloadData);
                // Complete is set only after both the header and the blob unpack without an
                // exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Sets Failed before rethrowing, so a caller that catches the exception can still
                // see the status. If the header unpacked but the blob failed, xnpHeadData already
                // holds the new header.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }




    ////// Network_Event class
    ////// This event is used to forward CAN bus network events
    ////// to an Event subscriber running as a Client. 
    [DeviceEvent]
    class Network_Event : DeviceEventFromServer<Network_Event>
    {
        public const byte Id = 3;

        /// <summary>
        /// Reason starts at None and Device at a new DeviceInfo, so serializing a default instance
        /// does not dereference null.
        /// </summary>
        public Network_Event()
        {
            Reason = NetworkEventReason.None;
            Device = new DeviceInfo();
        }

        public Network_Event(NetworkEventReason reason, DeviceInfo device)
        {

            this.Reason = reason; 
            this.Device = device;
        }

        private NetworkEventReason reason;

        public NetworkEventReason Reason
        {
            get { return reason; }
            set { reason = value; }
        }

        private DeviceInfo device;

        public DeviceInfo Device
        {
            get { return device; }
            set { device = value; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "Network"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }


        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes the reason enum first, then the device record; ParseBinaryStream reads
                // the enum before unpacking the DeviceInfo, so this order is the wire layout.
                CalrivoSerializeRoot.WriteEnum<NetworkEventReason>(reason, writer);
                this.Device.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The ReadEnum result is cast back to NetworkEventReason. If the following
                // DeviceInfo unpack fails, reason has already been overwritten.
                reason = (NetworkEventReason)CalrivoSerializeRoot.ReadEnum<NetworkEventReason>(reader);
                Globals.UnPack<DeviceInfo>(reader, out device);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }



    ////// Server_Event class
    ////// This event is used to forward server
    ////// events to an Event subscriber running as a Client. 
    [DeviceEvent]
    class Server_Event : DeviceEventFromServer<Server_Event>
    {
        public const byte Id = 4;

        public Server_Event()
        {
            // Without arguments the event reports the None reason.
            Reason = ServerEventReason.None;
        }

        public Server_Event(ServerEventReason reason)
        {

            this.Reason = reason;
        }

        private ServerEventReason reason;

        public ServerEventReason Reason
        {
            get { return reason; }
            set { reason = value; }
        }


        public override byte Func_Id
        {
            get { return Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "Server"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }


        /// <summary>
        /// The whole payload is the single reason enum; no device or header data travels with this
        /// event.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<ServerEventReason>(reason, writer);

            }
            catch (Exception)
            {
                throw;
            }
        }



        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // This single enum read is the entire parse, and Complete follows only if it
                // succeeds.
                reason = (ServerEventReason)CalrivoSerializeRoot.ReadEnum<ServerEventReason>(reader);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    ////// StateChange_Event class
    ////// This event is used to forward server's XNS State Change Events to an Event subscriber running as a Client. 
    ////// 
    [DeviceEvent]
    class StateChange_Event : DeviceEventFromServer<StateChange_Event>
    {
       // Byte ID for this class
        public const byte Id = 5; 

       // default constructor
        public StateChange_Event()
        {
            // Both states start at None, but the reason starts at Unknown rather than None.
            FromState = StateId.None;
            ToState = StateId.None;
            Reason = StateChangeEventReason.Unknown;
        }

        //   Constructor with params
        public StateChange_Event(StateId fromState, StateId toState, StateChangeEventReason reason)
        {
            this.FromState = fromState;
            this.ToState = toState;
            this.Reason = reason;
        }


        //   PROPERTIES


        private StateId fromState;

        public StateId FromState
        {
            get { return fromState; }
            set { fromState = value; }
        }

        private StateId toState;

        public StateId ToState
        {
            get { return toState; }
            set { toState = value; }
        }

        private StateChangeEventReason reason;

        public StateChangeEventReason Reason
        {
            get { return reason; }
            set { reason = value; }
        }
     
        /// <summary>
        /// Gets the Function ID for this event.
        /// </summary>
        public override byte Func_Id
        {
            get { return Id; }
        }
  
        /// <summary>
        /// Always set to false
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }
  
        /// <summary>
        /// Gets the human-readable name of this function.
        /// </summary>
        public override string Func_Name
        {
            get { return "StateChange"; }
        }

        /// <summary>
        /// Gets the Function InterfaceID.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 255; }
        }

        /// <summary>
        /// Writes the parameters of this event to the binary stream.
        /// </summary>
        /// <param name="writer"></param>
         public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                 // The order is from-state, to-state, then reason. Both states share the StateId
                 // encoding, so swapping the two lines would not fail; it would silently swap the
                 // states on the receiving side.
                 CalrivoSerializeRoot.WriteEnum<StateId>(fromState, writer);
                 CalrivoSerializeRoot.WriteEnum<StateId>(toState, writer);
                 CalrivoSerializeRoot.WriteEnum<StateChangeEventReason>(reason, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parses the parameters of this event from the binary memory stream to the object member field.
        /// </summary>
        /// <param name="reader"></param>
         public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Mirrors the write order. For a move from state A to state B, A is read first
                // into fromState and B second into toState.
                fromState = (StateId)CalrivoSerializeRoot.ReadEnum<StateId>(reader);
                toState = (StateId)CalrivoSerializeRoot.ReadEnum<StateId>(reader);
                reason = (StateChangeEventReason)CalrivoSerializeRoot.ReadEnum<StateChangeEventReason>(reader);
                
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields read before the failing step keep their new values. For example, if the
                // reason read fails, fromState and toState are already updated.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }


    ////// Session_Event class
    ////// This event is used to notify Clients about session events
    ////// with the server. 
    [DeviceEvent]
    class Session_Event : DeviceEventFromServer<Session_Event>
    {
        public const byte Id = 6;

        public Session_Event()
        {
            // Same layout as Network_Event, a reason enum followed by a DeviceInfo, but the reason
            // type here is SessionEventReason.
            Reason = SessionEventReason.None;
            Device = new DeviceInfo();
        }

        public Session_Event(SessionEventReason reason, DeviceInfo device)
        {

            this.Reason = reason;
            this.Device = device;
        }

        private SessionEventReason reason;

        public SessionEventReason Reason
        {
            get { return reason; }
            set { reason = value; }
        }

        private DeviceInfo device;

        public DeviceInfo Device
        {
            get { return device; }
            set { device = value; }
        }

        public override byte Func_Id
        {
            get { return Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "Session"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }


        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The reason enum precedes the device record, and ParseBinaryStream depends on
                // that order.
                CalrivoSerializeRoot.WriteEnum<SessionEventReason>(reason, writer);
                this.Device.ToBinaryStream(writer);

            }
            catch (Exception)
            {
                throw;
            }
        }


        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // reason is assigned before the DeviceInfo unpack, so a failure in the unpack
                // still leaves the new reason in place.
                reason = (SessionEventReason)CalrivoSerializeRoot.ReadEnum<SessionEventReason>(reader);
                Globals.UnPack<DeviceInfo>(reader, out device);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }


    ////// DeviceStateChange_Event class
    ////// This event is used to notify clients about a change in the power state of a CAN device.
    [DeviceEvent]
    class DeviceStateChange_Event : DeviceEventFromServer<DeviceStateChange_Event>
    {
        public const byte Id = 7;

       
        public DeviceStateChange_Event()
        {
            // Every member gets a non-null default: the XnpInternal DevicePowerState None, a fresh
            // DeviceInfo, reason None and a fresh TBool flag.
            ToState = Brimeto.Core.XnpInternal.DevicePowerState.None;
            Device = new DeviceInfo();
            Reason = DeviceStateChangeEventReason.None;
            ToSupervisorStateFlag = new TBool();

        }


        /// <summary>
        /// All four arguments are stored as given, without checks.
        /// </summary>
        public DeviceStateChange_Event(DevicePowerState toState, DeviceInfo device,
                DeviceStateChangeEventReason reason, TBool toSupervisorStateFlag)
        {

            this.ToState = toState; 
            this.Device = device;
            this.Reason = reason;
            this.ToSupervisorStateFlag = toSupervisorStateFlag;
        }

        private DevicePowerState toState;

        public DevicePowerState ToState
        {
            get { return toState; }
            set { toState = value; }
        }

        private DeviceInfo device;

        public DeviceInfo Device
        {
            get { return device; }
            set { device = value; }
        }

        private DeviceStateChangeEventReason reason;

        public DeviceStateChangeEventReason Reason
        {
            get { return reason; }
            set { reason = value; }
        }

        private TBool toSupervisorStateFlag;

        public TBool ToSupervisorStateFlag
        {
            get { return toSupervisorStateFlag; }
            set { toSupervisorStateFlag = value; }
        }



        public override byte Func_Id
        {
            get { return Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "DeviceStateChange"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 255; }
        }




        /// <summary>
        /// Reads four fields in sequence: the power-state enum, the DeviceInfo, the reason enum,
        /// then the TBool flag. Whatever produces this stream must write them in that same order.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                toState = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
                Globals.UnPack<DeviceInfo>(reader, out device);
                reason = (DeviceStateChangeEventReason)CalrivoSerializeRoot.ReadEnum<DeviceStateChangeEventReason>(reader);
                Globals.UnPack<TBool>(reader, out toSupervisorStateFlag);
                // Complete is set only once the trailing flag has been unpacked; an exception on
                // any of the four reads leaves Parsed as Failed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

}
