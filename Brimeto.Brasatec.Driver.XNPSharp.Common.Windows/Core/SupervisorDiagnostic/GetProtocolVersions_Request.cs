/*
 * Describes the GetProtocolVersions command, which carries no arguments. It writes an empty
 * payload and treats any incoming payload as fully parsed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class GetProtocolVersions_Request : DeviceRequest<GetProtocolVersions_Request>
	{
		#region Public Constructors

		public GetProtocolVersions_Request()
		{
		}

		#endregion Public Constructors

		#region Public Methods

		/// <summary>
		/// The command has no fields, so the payload is zero bytes long.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Reads no bytes from reader, so Parsed becomes Complete whatever count holds.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Parsed = Types.ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = Types.ParsedStatus.Failed;
				throw;
			}
		}

		#endregion Public Methods

		#region Public Members

		public const byte Id = 7;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 0x07;

		public override string Func_Name => "GetProtocolVersions";

		public override byte Func_InterfaceId => 0xFE;
		public override Types.TU16 DefaultTimeOut => (Types.TU16) 2;

		#endregion Public Properties
	}
}
