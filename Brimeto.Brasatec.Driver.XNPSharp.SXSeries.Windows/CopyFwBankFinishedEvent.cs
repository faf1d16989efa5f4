/*
 * Defines a device event on function interface 50 with function id 5 that carries a success flag
 * and a debug text. ToBinaryStream writes the flag and then the text. ParseBinaryStream reads them
 * back in that same order through Globals.UnPack and records the result in the base Parsed status.
 * Both methods must keep the same field order, or a written event will not parse back into the
 * right fields.
 */
using System;

using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[DeviceEvent]
	internal class CopyFwBankFinishedEvent : DeviceEventFromServer<CopyFwBankFinishedEvent>
	{
		private TBool successful;

		private TStringA debugMessage;

		/// <summary>
		/// This constant equals Func_Id, so the two must be changed together.
		/// </summary>
		public const byte CopyFwBankFinishedId = 5;

		public TBool Successful
		{
			get
			{
				return successful;
			}
			set
			{
				successful = value;
			}
		}

		public TStringA DebugMessage
		{
			get
			{
				return debugMessage;
			}
			set
			{
				debugMessage = value;
			}
		}

		public override byte Func_Id => 5;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "CopyFwBankFinished";

		public override byte Func_InterfaceId => 50;

		/// <summary>
		/// Fills both fields with fresh empty values, so ToBinaryStream works on an event that was
		/// built without arguments.
		/// </summary>
		public CopyFwBankFinishedEvent()
		{
			successful = new TBool();
			debugMessage = new TStringA();
		}

		/// <summary>
		/// Stores the given objects without any null check, so passing null here fails later in
		/// ToBinaryStream.
		/// </summary>
		public CopyFwBankFinishedEvent(TBool successful, TStringA debugMessage)
		{
			this.successful = successful;
			this.debugMessage = debugMessage;
		}

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                successful.ToBinaryStream(writer);
                debugMessage.ToBinaryStream(writer);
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
                Globals.UnPack(reader, out successful);
                Globals.UnPack(reader, out debugMessage);
                // Complete is set only after both reads have returned, so a read that fails
                // halfway never leaves the status marked Complete.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Any read failure marks the event as Failed, and the same exception then goes on
                // to the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
	}
}
