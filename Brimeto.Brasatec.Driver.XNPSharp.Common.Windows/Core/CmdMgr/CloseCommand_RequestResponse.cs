/*
 * Defines the CloseCommand request and response messages, both on interface 251 with function id
 * 2. The request carries only a command id. The response carries a command id, a QueryStatus and a
 * nested Payload. Each ParseBinaryStream reads its fields in a fixed order and sets Parsed to
 * Complete only after the last one. If any step throws, it sets Parsed to Failed and rethrows.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{

    /// <summary>
    /// Request side of the pair, whose wire form is a single TU32 CommandId.
    /// </summary>
    [Request]
    class CloseCommand_Request : DeviceRequest<CloseCommand_Request>
    {
        private TU32 _commandId;

        /// <summary>
        /// The response class below and CommandCompleted_Event also use 2 on interface 251.
        /// </summary>
        public const byte Id = 2;

        /// <summary>
        /// Fills CommandId with a new TU32 so ToBinaryStream has a value to write even before any
        /// assignment or parse.
        /// </summary>
        public CloseCommand_Request()
        {
            CommandId = new TU32();
        }

        public CloseCommand_Request(TU32 commandId)
        {
            CommandId = commandId;
        }

        public TU32 CommandId
        {
            get { return _commandId; }
            set { _commandId = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return CloseCommand_Request.Id; }
        }

        public override string Func_Name
        {
            get { return "CloseCommand"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 251; }
        }

        public override TU16 DefaultTimeOut
        {
            // Every request and response in this command group returns the same timeout value, 3.
            get { return 3; }
        }

        /// <summary>
        /// Writes only CommandId, and ParseBinaryStream reads that one field back, so the two must
        /// change together.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CommandId.ToBinaryStream(writer);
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
                // UnPack writes straight into the backing field through out, bypassing the
                // CommandId setter.
                Globals.UnPack<TU32>(reader, out this._commandId);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the message as failed before rethrowing, so a caller that catches the
                // exception can still see that the parse did not finish.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Response]
    class CloseCommand_Response : DeviceResponse<CloseCommand_Response>
    {
        private TU32 _commandId;
        private QueryStatus _status;
        private Payload _payload;

        public const byte Id = 2;

        /// <summary>
        /// Starts with a new TU32, QueryStatus.None and a default-built Payload, so every field is
        /// set before any data arrives.
        /// </summary>
        public CloseCommand_Response()
        {
            CommandId = new TU32();
            Status = QueryStatus.None;
            Payload = new Payload();
        }

        public CloseCommand_Response(TU32 commandId, QueryStatus status, Payload payload)
        {
            CommandId = commandId;
            Status = status;
            Payload = payload;
        }

        public TU32 CommandId
        {
            get { return _commandId; }
            set { _commandId = value; }
        }

        public QueryStatus Status
        {
            get { return _status; }
            set { _status = value; }
        }

        public Payload Payload
        {
            get { return _payload; }
            set { _payload = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return CloseCommand_Response.Id; }
        }

        public override string Func_Name
        {
            get { return "CloseCommand"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 251; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 3; }
        }

        /// <summary>
        /// The wire order is CommandId, then Status through ReadEnum, then a nested Payload. A
        /// sender must write them in exactly this order.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU32>(reader, out this._commandId);
                this.Status = (QueryStatus)CalrivoSerializeRoot.ReadEnum<QueryStatus>(reader);
                Globals.UnPack<Payload>(reader, out this._payload);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If the Payload step throws, CommandId and Status keep the values already read,
                // because each step writes its field directly.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
