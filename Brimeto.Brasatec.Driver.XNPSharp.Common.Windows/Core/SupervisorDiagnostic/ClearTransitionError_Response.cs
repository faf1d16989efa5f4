/*
 * Holds the reply to ClearTransitionError, an array of DeviceInstance entries. It can write that
 * array to a stream or fill it from a reader, and Parsed records whether reading finished.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class ClearTransitionError_Response : DeviceResponse<ClearTransitionError_Response>
	{
		#region Private Fields

		private TArray<DeviceInstance> _ClearedDevices;

		#endregion Private Fields

		#region Public Constructors

		public ClearTransitionError_Response()
		{
			_ClearedDevices = new TArray<DeviceInstance>();
		}

		public ClearTransitionError_Response(TArray<DeviceInstance> clearedDevices)
		{
			_ClearedDevices = clearedDevices;
		}

		#endregion Public Constructors

		#region Public Properties

		/// <summary>
		/// Exposes the stored TArray as a plain array, which relies on conversions between
		/// TArray&lt;DeviceInstance&gt; and DeviceInstance[] in both directions.
		/// </summary>
		public DeviceInstance[] ClearedDevices
		{
			get => _ClearedDevices;
			set => _ClearedDevices = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_ClearedDevices.ToBinaryStream(writer);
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
				// Reads the whole array in one call. Its layout must match what ToBinaryStream
				// writes, so that a written response parses back.
				Globals.UnPack(reader, out _ClearedDevices);
				Parsed = Types.ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Marks the status as Failed before the rethrow, so the failed read is recorded
				// even though the exception leaves the method.
				Parsed = Types.ParsedStatus.Failed;
				throw;
			}
		}

		#endregion Public Methods

		#region Public Members

		public const byte Id = 9;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 0x09;

		public override string Func_Name => "ClearTransitionError";

		public override byte Func_InterfaceId => 0xFE;
		public override Types.TU16 DefaultTimeOut => (Types.TU16) 2;

		#endregion Public Properties
	}
}
