/*
 * Defines IssueComplete_Event, a client-side device event on interface 251 with function id 1. It
 * carries only a command id. ToBinaryStream writes that field and ParseBinaryStream reads it back,
 * setting Parsed to Complete, or to Failed before rethrowing.
 */
using System;
using System.ComponentModel;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{
    [ClientEvent]
    class IssueComplete_Event : DeviceEventFromClient<IssueComplete_Event>
    {
        private TU32 _commandId;

        /// <summary>
        /// Same numeric id as OpenCommand on interface 251, but this class carries [ClientEvent]
        /// and derives from DeviceEventFromClient.
        /// </summary>
        public const byte Id = 1;

        public IssueComplete_Event()
        {
            CommandId = new TU32();
        }

        public IssueComplete_Event(TU32 commandId)
        {
            CommandId = commandId;
        }

        public TU32 CommandId
        {
            get { return _commandId; }
            set { _commandId = value; }
        }

        public override byte Func_Id
        {
            get { return IssueComplete_Event.Id; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "IssueComplete"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 251; }
        }

        /// <summary>
        /// Writes only CommandId, the same single field that ParseBinaryStream reads.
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
                Globals.UnPack<TU32>(reader, out this._commandId);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed is set to Failed before the exception leaves, so callers can check it
                // after catching.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
