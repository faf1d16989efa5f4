/*
 * Defines a device event with function id 6 on interface 50 that reports a success flag and a
 * debug message. Its layout matches CopyFwBankFinishedEvent, and only the id and name differ.
 * ToBinaryStream writes success and then the message. ParseBinaryStream reads them in the same
 * order and sets the base Parsed status.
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
	internal class FwUpdateFinishV2Event : DeviceEventFromServer<FwUpdateFinishV2Event>
	{
		private TBool success;

		private TStringA debugMsg;

		/// <summary>
		/// The constant's name has no V2, but its value equals this event's Func_Id of 6.
		/// </summary>
		public const byte FwUpdateFinishId = 6;

		public TBool Success
		{
			get
			{
				return success;
			}
			set
			{
				success = value;
			}
		}

		public TStringA DebugMsg
		{
			get
			{
				return debugMsg;
			}
			set
			{
				debugMsg = value;
			}
		}

		public override byte Func_Id => 6;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override string Func_Name => "FwUpdateFinishV2";

		public override byte Func_InterfaceId => 50;

		/// <summary>
		/// Gives both fields empty values so the event can be written without setting them first.
		/// </summary>
		public FwUpdateFinishV2Event()
		{
			success = new TBool();
			debugMsg = new TStringA();
		}

		public FwUpdateFinishV2Event(TBool success, TStringA debugMsg)
		{
			this.success = success;
			this.debugMsg = debugMsg;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				success.ToBinaryStream(writer);
				debugMsg.ToBinaryStream(writer);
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
		        Globals.UnPack(reader, out success);
		        Globals.UnPack(reader, out debugMsg);
		        // Reached only when both fields have been read.
		        base.Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
		        // Marks a failed read before rethrowing the exception.
		        base.Parsed = ParsedStatus.Failed;
		        throw;
		    }
		}
	}
}
