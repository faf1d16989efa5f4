/*
 * Defines CommandCompleted_Event, a server-side device event on interface 251 with function id 2.
 * It carries a command id and a QueryStatus. ToBinaryStream and ParseBinaryStream handle these two
 * fields in the same order, and the parse records Complete or Failed in Parsed.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{
    [DeviceEvent]
    class CommandCompleted_Event : DeviceEventFromServer<CommandCompleted_Event>
    {
        private TU32 _commandId;
        private QueryStatus _status;

        /// <summary>
        /// Uses the same numeric id and interface id as the CloseCommand request and response.
        /// </summary>
        public const byte Id = 2;

        /// <summary>
        /// Starts with a new TU32 and QueryStatus.None, so serializing a default-built event writes
        /// defined values.
        /// </summary>
        public CommandCompleted_Event()
        {
            CommandId = new TU32();
            Status = QueryStatus.None;
        }

        public CommandCompleted_Event(TU32 commandId, QueryStatus status)
        {
            CommandId = commandId;
            Status = status;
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

        public override byte Func_Id
        {
            get { return CommandCompleted_Event.Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "CommandCompleted"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 251; }
        }

        /// <summary>
        /// Writes CommandId, then Status through WriteEnum. ParseBinaryStream reads them in that
        /// order, so reordering one side breaks the other.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CommandId.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<QueryStatus>(Status, writer);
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
                // ReadEnum is the reading counterpart of the WriteEnum call used in
                // ToBinaryStream.
                this.Status = (QueryStatus)CalrivoSerializeRoot.ReadEnum<QueryStatus>(reader);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A partially read event keeps the CommandId already unpacked while Parsed reports
                // Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
