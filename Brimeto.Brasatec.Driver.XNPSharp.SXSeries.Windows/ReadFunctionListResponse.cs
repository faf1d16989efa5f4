/*
 * Holds the reply to function 101 on interface 50. It carries the TU8 interface value together
 * with a TArray of ProcessInfoValue entries. ToBinaryStream writes the interface and then the
 * array. ParseBinaryStream reads them in the same order with Globals.UnPack and records the result
 * in the base Parsed status.
 */
using System;

using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class ReadFunctionListResponse : DeviceResponse<ReadFunctionListResponse>
	{
		private TU8 functionInterface;

		private TArray<ProcessInfoValue> regFunctions;

		public const byte ReadFunctionListId = 101;

		public TU8 Interface
		{
			get
			{
				return functionInterface;
			}
			set
			{
				functionInterface = value;
			}
		}

		/// <summary>
		/// Each get and set goes through TArray's explicit conversions, so callers work with a
		/// plain ProcessInfoValue array while the field stays a TArray.
		/// </summary>
		public ProcessInfoValue[] RegFunctions
		{
			get
			{
				return (ProcessInfoValue[])regFunctions;
			}
			set
			{
				regFunctions = (TArray<ProcessInfoValue>)value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 101;

		public override string Func_Name => "ReadFunctionList";

		public override byte Func_InterfaceId => 50;

		public override TU16 DefaultTimeOut => 2;

		public ReadFunctionListResponse()
		{
			functionInterface = new TU8();
			// Starts with an empty TArray so that ToBinaryStream has a list to write.
			regFunctions = new TArray<ProcessInfoValue>();
		}

		public ReadFunctionListResponse(TU8 fInterface, TArray<ProcessInfoValue> regFunction)
		{
			functionInterface = fInterface;
			regFunctions = regFunction;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				functionInterface.ToBinaryStream(writer);
				// The array comes after the interface byte, and ParseBinaryStream depends on that
				// order.
				regFunctions.ToBinaryStream(writer);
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
		        Globals.UnPack(reader, out functionInterface);
		        Globals.UnPack(reader, out regFunctions);
		        // Reached only after both the interface and the array have been read.
		        base.Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
		        // A failure in either read sets Failed and rethrows the exception.
		        base.Parsed = ParsedStatus.Failed;
		        throw;
		    }
		}
	}
}
