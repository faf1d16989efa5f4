/*
 * Holds the reply to GetTransitionErrors as a single array of DeviceTransitionErrors entries. It
 * can serialize that array, or fill it from a reader and set Parsed to Complete or Failed.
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
	internal class GetTransitionErrors_Response : DeviceResponse<GetTransitionErrors_Response>
	{
		#region Private Fields

		private TArray<DeviceTransitionErrors> _DevicesTransitionErrors;

		#endregion Private Fields

		#region Public Constructors

		public GetTransitionErrors_Response()
		{
			_DevicesTransitionErrors=new TArray<DeviceTransitionErrors>();
		}

		public GetTransitionErrors_Response(TArray<DeviceTransitionErrors> devicesTransitionErrors)
		{
			_DevicesTransitionErrors = devicesTransitionErrors;
		}

		#endregion Public Constructors

		#region Public Properties

		/// <summary>
		/// Converts between the stored TArray and a plain array on both get and set.
		/// </summary>
		public DeviceTransitionErrors[] DevicesTransitionErrors
		{
			get => _DevicesTransitionErrors;
			set => _DevicesTransitionErrors = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_DevicesTransitionErrors.ToBinaryStream(writer);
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
				// Replaces the current array with the one read from the stream; after a successful
				// read, the array from the constructor is no longer held.
				Globals.UnPack(reader, out _DevicesTransitionErrors);
				Parsed = Types.ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Sets the status before the rethrow, so the failure is recorded even though the
				// exception leaves the method.
				Parsed = Types.ParsedStatus.Failed;
				throw;
			}
		}

		#endregion Public Methods

		#region Public Members

		public const byte Id = 8;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 0x08;

		public override string Func_Name => "GetTransitionErrors";

		/// <summary>
		/// The interface id 0xFE is shared by every class in this group; some of them write it as
		/// decimal 254.
		/// </summary>
		public override byte Func_InterfaceId => 0xFE;
		public override TU16 DefaultTimeOut => (TU16) 2;

		#endregion Public Properties
	}
}
