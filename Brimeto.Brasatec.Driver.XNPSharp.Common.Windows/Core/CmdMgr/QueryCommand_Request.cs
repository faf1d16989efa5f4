/*
 * Defines QueryCommand_Request, a request on interface 251 with function id 3. It has the same
 * fields as OpenCommand_Request: a command id, a flags word and a nested Payload. ToBinaryStream
 * writes and ParseBinaryStream reads these in one shared order. Parsed ends as Complete, or as
 * Failed with the exception rethrown.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{

    [Request]
    class QueryCommand_Request : DeviceRequest<QueryCommand_Request>
    {
        private TU32 _commandId;
        private TU32 _flags;
        private Payload _payload;

        /// <summary>
        /// Follows OpenCommand's 1 and CloseCommand's 2 on the same interface 251.
        /// </summary>
        public const byte Id = 3;

        public QueryCommand_Request()
        {
            CommandId = new TU32();
            Flags = new TU32();
            Payload = new Payload();
        }

        public QueryCommand_Request(TU32 commandId, TU32 flags, Payload payload)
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
            get { return QueryCommand_Request.Id; }
        }

        public override string Func_Name
        {
            get { return "QueryCommand"; }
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
        /// Writes CommandId, Flags, then Payload. ParseBinaryStream below reads the same sequence,
        /// so any change must be made to both methods.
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

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU32>(reader, out this._commandId);
                // Flags is read second, right after CommandId, matching its place in
                // ToBinaryStream.
                Globals.UnPack<TU32>(reader, out this._flags);
                Globals.UnPack<Payload>(reader, out this._payload);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If unpacking Payload throws, CommandId and Flags already hold the values read
                // before it.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
