/*
 * Builds a request with function id 101 on interface 50 that carries one TU8 naming the function
 * interface whose list is wanted. ToBinaryStream writes that value and ParseBinaryStream reads it
 * back, setting the Parsed status. The public property is named Interface, while its backing field
 * is functionInterface.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class ReadFunctionListRequest : DeviceRequest<ReadFunctionListRequest>
	{
		private TU8 functionInterface;

		public const byte ReadFunctionListId = 101;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 101;

		public override string Func_Name => "ReadFunctionList";

		public override byte Func_InterfaceId => 50;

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
		/// Among the request and response types defined here, only the ReadFunctionList pair has a
		/// nonzero timeout, 2.
		/// </summary>
		public override TU16 DefaultTimeOut => 2;

		public ReadFunctionListRequest()
		{
			functionInterface = new TU8();
		}

		/// <summary>
		/// The parameter fInterface is stored as given, with no null check.
		/// </summary>
		public ReadFunctionListRequest(TU8 fInterface)
		{
			functionInterface = fInterface;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				functionInterface.ToBinaryStream(writer);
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
				// This reads the single interface value; the count argument is not used.
				Globals.UnPack(reader, out functionInterface);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Marks the request Failed and rethrows the exception.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
