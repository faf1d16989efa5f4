/*
 * Builds a request with function id 43 on interface 50 that sends a file name string and a
 * fast-mode flag. ToBinaryStream writes the name and then the flag. The default constructor sets
 * fast mode to false explicitly. RunJtagResponse, which has no payload, shares its id.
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
	internal class RunJtagRequest : DeviceRequest<RunJtagRequest>
	{
		private TStringA fileName;

		private TBool fastMode;

		public const byte RunJtagId = 43;

		public TStringA FileName
		{
			get
			{
				return fileName;
			}
			set
			{
				fileName = value;
			}
		}

		public TBool FastMode
		{
			get
			{
				return fastMode;
			}
			set
			{
				fastMode = value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 43;

		public override string Func_Name => "RunJtag";

		public override byte Func_InterfaceId => 50;

		/// <summary>
		/// A timeout of 0, the same as RunJtagResponse.
		/// </summary>
		public override TU16 DefaultTimeOut => 0;

		public RunJtagRequest()
		{
			fileName = new TStringA();
			// Fast mode is built as TBool(false), while the other flag fields in these messages
			// use new TBool().
			fastMode = new TBool(false);
		}

		public RunJtagRequest(TStringA fileName, TBool fastMode)
		{
			this.fileName = fileName;
			this.fastMode = fastMode;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The name goes first and the flag second; a receiver has to read them in this
				// order.
				fileName.ToBinaryStream(writer);
				fastMode.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// Rethrows the exception unchanged, so a write failure reaches the caller.
				throw;
			}
		}
	}
}
