/*
 * Holds the reply to ReadAllOwire, an array of OWireData values. The array can be written to a
 * stream or read back from one, and Parsed records the outcome of the read.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class ReadAllOwire_Response : DeviceResponse<ReadAllOwire_Response>
	{
		#region Private Fields

		private TArray<OWireData> _OWires;

		#endregion Private Fields

		#region Public Constructors

		public ReadAllOwire_Response()
		{
			_OWires = new TArray<OWireData>();
		}

		public ReadAllOwire_Response(TArray<OWireData> oWires)
		{
			_OWires = oWires;
		}

		#endregion Public Constructors

		#region Public Properties

		public OWireData[] OWires
		{
			get => _OWires;
			set => _OWires = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_OWires.ToBinaryStream(writer);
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
				// Reads the array in the layout ToBinaryStream writes, so a serialized response
				// parses back into the same shape.
				Globals.UnPack(reader, out _OWires);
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
		/// Id 4 equals Func_Id, and no other class in this group uses 4.
		/// </summary>
		public const byte Id = 4;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 0x04;

		public override string Func_Name => "ReadAllOwire";

		public override byte Func_InterfaceId => 0xFE;
		/// <summary>
		/// The default timeout is 20, ten times the 2 used by the transition-error and
		/// protocol-version commands.
		/// </summary>
		public override Types.TU16 DefaultTimeOut => (Types.TU16) 20;

		#endregion Public Properties
	}
}
