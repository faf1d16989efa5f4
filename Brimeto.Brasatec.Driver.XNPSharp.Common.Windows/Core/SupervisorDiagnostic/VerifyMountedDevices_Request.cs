/*
 * Describes the VerifyMountedDevices command, which takes no arguments. Its payload is empty in
 * both directions, and parsing reports Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class VerifyMountedDevices_Request : DeviceRequest<VerifyMountedDevices_Request>
	{
		#region Public Constructors

		public VerifyMountedDevices_Request()
		{
		}

		#endregion Public Constructors

		#region Public Methods

		/// <summary>
		/// Writes zero bytes, because the command has no fields.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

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

		/// <summary>
		/// The value 6 is shared with VerifyMountedDevices_Response.
		/// </summary>
		public const byte Id = 6;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 6;

		public override string Func_Name => "VerifyMountedDevices";

		public override byte Func_InterfaceId => 254;
		public override TU16 DefaultTimeOut => (TU16) 2;

		#endregion Public Properties
	}
}
