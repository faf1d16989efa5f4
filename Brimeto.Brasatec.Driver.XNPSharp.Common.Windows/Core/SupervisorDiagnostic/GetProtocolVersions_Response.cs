/*
 * Holds the reply to GetProtocolVersions as an array of ProtocolVersion entries. ToBinaryStream
 * and ParseBinaryStream move that single array to and from a stream, and Parsed records whether
 * the last read succeeded.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class GetProtocolVersions_Response : DeviceResponse<GetProtocolVersions_Response>
	{
		#region Private Fields

		private TArray<ProtocolVersion> _Versions;

		#endregion Private Fields

		#region Public Constructors

		public GetProtocolVersions_Response()
		{
			// Starts with a new TArray, so ToBinaryStream has an instance to call on a freshly
			// built response.
			_Versions=new TArray<ProtocolVersion>();
		}

		public GetProtocolVersions_Response(TArray<ProtocolVersion> versions)
		{
			_Versions = versions;
		}

		#endregion Public Constructors

		#region Public Properties

		public ProtocolVersion[] Versions
		{
			get => _Versions;
			set => _Versions = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_Versions.ToBinaryStream(writer);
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
				// The single array is the entire payload, read in the same layout that
				// ToBinaryStream writes.
				Globals.UnPack(reader, out _Versions);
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

		/// <summary>
		/// Shares the value 7 with Func_Id and with the request's Id, matching the reply to its
		/// command.
		/// </summary>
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
