/*
 * Holds the reply to VerifyCapabilitiesWithOWire as two MissingInfo arrays: missing capabilities
 * first, then missing OWire entries. Both arrays are written and read in that order. Parsed is set
 * to Complete only when both arrays have been read, and to Failed if either read throws.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class VerifyCapabilitiesWithOWire_Response : DeviceResponse<VerifyCapabilitiesWithOWire_Response>
	{
		#region Private Fields

		private TArray<MissingInfo> _MissingCapabilities;
		private TArray<MissingInfo> _MissingOwires;

		#endregion Private Fields

		#region Public Constructors

		public VerifyCapabilitiesWithOWire_Response()
		{
			// Each array gets its own new instance, so a default response can be serialized
			// without a null field.
			_MissingCapabilities=new TArray<MissingInfo>();
			_MissingOwires=new TArray<MissingInfo>();
		}

		public VerifyCapabilitiesWithOWire_Response(TArray<MissingInfo> missingCapabilities, TArray<MissingInfo> missingOwires)
		{
			_MissingCapabilities=missingCapabilities;
			_MissingOwires=missingOwires;
		}

		#endregion Public Constructors

		#region Public Properties

		public MissingInfo[] MissingCapabilities
		{
			get => _MissingCapabilities;
			set => _MissingCapabilities = value;
		}

		public MissingInfo[] MissingOwires
		{
			get => _MissingOwires;
			set => _MissingOwires = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The second array starts where the first one ends, so this order and the order in
				// ParseBinaryStream must stay the same.
				_MissingCapabilities.ToBinaryStream(writer);
				_MissingOwires.ToBinaryStream(writer);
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
				// Same order as ToBinaryStream: capabilities first, then OWire entries.
				Globals.UnPack(reader, out _MissingCapabilities);
				Globals.UnPack(reader, out _MissingOwires);
				// Reached only after both reads return, so Complete means both arrays were
				// decoded.
				Parsed=Types.ParsedStatus.Complete;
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
		/// The value 5 matches the request class's Id and Func_Id.
		/// </summary>
		public const byte Id = 5;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 5;

		public override string Func_Name => "VerifyCapabilitiesWithOWire";

		public override byte Func_InterfaceId => 254;
		public override TU16 DefaultTimeOut => (TU16) 20;

		#endregion Public Properties
	}
}
