/*
 * Holds the reply to VerifyMountedDevices as four arrays: two of MissingInfo, one of
 * MountedDeviceV2 and one of LocalProcessInfo. ToBinaryStream writes them in field order and
 * ParseBinaryStream reads them back in the same order, so the four sequences sit back to back in
 * the payload. Parsed becomes Complete once all four arrays have been read, and Failed if any read
 * throws; in that case the exception still reaches the caller.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class VerifyMountedDevices_Response : DeviceResponse<VerifyMountedDevices_Response>
	{
		#region Private Fields

		private TArray<MissingInfo> _MissingMounted;
		private TArray<MissingInfo> _MissingDevice;
		private TArray<MountedDeviceV2> _IncorrectMountedDevices;
		private TArray<LocalProcessInfo> _IncorrectLocalProcessInfo;

		#endregion Private Fields

		#region Public Constructors

		/// <summary>
		/// Each array gets its own new instance, so a default response can be serialized without
		/// any of the four fields being null.
		/// </summary>
		public VerifyMountedDevices_Response()
		{
			_MissingMounted = new TArray<MissingInfo>();
			_MissingDevice = new TArray<MissingInfo>();
			_IncorrectMountedDevices = new TArray<MountedDeviceV2>();
			_IncorrectLocalProcessInfo = new TArray<LocalProcessInfo>();
		}

		/// <summary>
		/// The parameters follow the same order as the arrays in the payload.
		/// </summary>
		public VerifyMountedDevices_Response(
			TArray<MissingInfo> missingMounted,
			TArray<MissingInfo> missingDevice,
			TArray<MountedDeviceV2> incorrectMountedDevices,
			TArray<LocalProcessInfo> incorrectLocalProcessInfo)
		{
			_MissingMounted=missingMounted;
			_MissingDevice=missingDevice;
			_IncorrectMountedDevices = incorrectMountedDevices;
			_IncorrectLocalProcessInfo = incorrectLocalProcessInfo;
		}

		#endregion Public Constructors

		#region Public Properties

		public MissingInfo[] MissingMounted
		{
			get => _MissingMounted;
			set => _MissingMounted = value;
		}

		public MissingInfo[] MissingDevice
		{
			get => _MissingDevice;
			set => _MissingDevice = value;
		}

		/// <summary>
		/// Like the other properties, this converts between the stored TArray and a plain array in
		/// both directions.
		/// </summary>
		public MountedDeviceV2[] IncorrectMountedDevices
		{
			get => _IncorrectMountedDevices;
			set => _IncorrectMountedDevices = value;
		}

		public LocalProcessInfo[] IncorrectLocalProcessInfo
		{
			get => _IncorrectLocalProcessInfo;
			set => _IncorrectLocalProcessInfo = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Each array begins where the previous one ends. Inserting, removing or reordering
				// a line here needs the same change in ParseBinaryStream.
				_MissingMounted.ToBinaryStream(writer);
				_MissingDevice.ToBinaryStream(writer);
				_IncorrectMountedDevices.ToBinaryStream(writer);
				_IncorrectLocalProcessInfo.ToBinaryStream(writer);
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
				// These reads mirror the writes above; a mismatch in either method shifts every
				// later array.
				Globals.UnPack(reader, out _MissingMounted);
				Globals.UnPack(reader, out _MissingDevice);
				Globals.UnPack(reader, out _IncorrectMountedDevices);
				Globals.UnPack(reader, out _IncorrectLocalProcessInfo);
				// Reached only after all four reads return, so Complete means the whole payload
				// was decoded.
				Parsed = Types.ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// The status is recorded before the rethrow, so a partial read is never left
				// marked Complete by this method.
				Parsed = Types.ParsedStatus.Failed;
				throw;
			}
		}

		#endregion Public Methods

		#region Public Members

		public const byte Id = 6;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 6;

		public override string Func_Name => "VerifyMountedDevices";

		public override byte Func_InterfaceId => 254;
		/// <summary>
		/// A default timeout of 2, like the argument-less GetProtocolVersions command, compared
		/// with 20 for VerifyCapabilitiesWithOWire.
		/// </summary>
		public override TU16 DefaultTimeOut => (TU16) 2;

		#endregion Public Properties
	}
}
