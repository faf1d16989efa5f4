/*
 * Defines the OpenCommand request and response on interface 251 with function id 1. The request
 * writes a command id, a flags word and a nested Payload in that order. The response writes and
 * reads back only a command id. Parsing the response sets Parsed to Complete, or to Failed before
 * rethrowing.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{

    [Request]
    class OpenCommand_Request : DeviceRequest<OpenCommand_Request>
    {
        private TU32 _commandId;
        private TU32 _flags;
        private Payload _payload;

        /// <summary>
        /// The response below and IssueComplete_Event also use 1 on interface 251.
        /// </summary>
        public const byte Id = 1;

        /// <summary>
        /// Creates a new TU32 for each of the two words and a default-built Payload, so
        /// ToBinaryStream can run before any assignment.
        /// </summary>
        public OpenCommand_Request()
        {
            CommandId = new TU32();
            Flags = new TU32();
            Payload = new Payload();
        }

        /// <summary>
        /// Assigns the three given values through the properties without checking them.
        /// </summary>
        public OpenCommand_Request(TU32 commandId, TU32 flags, Payload payload)
        {
            CommandId = commandId;
            Flags = flags;
            Payload = payload;
        }

        public TU32 CommandId
        {
            get { return _commandId; }
            set { _commandId = value; }
        }

        public TU32 Flags
        {
            get { return _flags; }
            set { _flags = value; }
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
            get { return OpenCommand_Request.Id; }
        }

        public override string Func_Name
        {
            get { return "OpenCommand"; }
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
        /// The wire order is CommandId, Flags, then Payload, where Payload writes its own
        /// InterfaceId, PayloadTypeId and PayloadData. QueryCommand_Request writes the same three
        /// fields in the same order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CommandId.ToBinaryStream(writer);
                Flags.ToBinaryStream(writer);
                Payload.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// Response side of OpenCommand, carrying only the command id, with no status or payload.
    /// </summary>
    [Response]
    class OpenCommand_Response : DeviceResponse<OpenCommand_Response>
    {
        private TU32 _commandId;

        public const byte Id = 1;

        public OpenCommand_Response()
        {
            CommandId = new TU32();
        }

        public OpenCommand_Response(TU32 commandId)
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
            get { return OpenCommand_Response.Id; }
        }

        public override string Func_Name
        {
            get { return "OpenCommand"; }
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
        /// Writes the single CommandId field that ParseBinaryStream reads back.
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
                // UnPack fills the backing field through out, so the CommandId setter is not
                // called during parsing.
                Globals.UnPack<TU32>(reader, out this._commandId);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure before rethrowing the exception.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
