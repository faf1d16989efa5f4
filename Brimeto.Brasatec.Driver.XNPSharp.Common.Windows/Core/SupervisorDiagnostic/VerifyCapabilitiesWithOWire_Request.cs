/*
 * Describes the VerifyCapabilitiesWithOWire command, whose payload is a list of strings followed
 * by a boolean flag. Like the response classes, it can also parse that payload back, setting
 * Parsed to Complete or Failed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class VerifyCapabilitiesWithOWire_Request : DeviceRequest<VerifyCapabilitiesWithOWire_Request>
	{
		#region Private Fields

		private TArray<TStringA> _SkipList;
		private TBool _IsBlacklist;

		#endregion Private Fields

		#region Public Constructors

		public VerifyCapabilitiesWithOWire_Request()
		{
			_SkipList = new TArray<TStringA>();
			_IsBlacklist = new TBool();
		}

		public VerifyCapabilitiesWithOWire_Request(TArray<TStringA> skipList, TBool isBlacklist)
		{
			_SkipList = skipList;
			_IsBlacklist = isBlacklist;
		}

		#endregion Public Constructors

		#region Public Properties

		/// <summary>
		/// Converts between the stored TArray&lt;TStringA&gt; and a plain array on get and set.
		/// </summary>
		public TStringA[] SkipList
		{
			get => _SkipList;
			set => _SkipList = value;
		}

		public TBool IsBlacklist
		{
			get => _IsBlacklist;
			set => _IsBlacklist = value;
		}

		#endregion Public Properties

		#region Public Methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The list goes first and the flag last. ParseBinaryStream reads them in the same
				// order, and changing the order on only one side would misread the payload.
				_SkipList.ToBinaryStream(writer);
				_IsBlacklist.ToBinaryStream(writer);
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
				Globals.UnPack(reader, out _SkipList);
				// The flag is read only after the whole list, because it follows the list in the
				// stream.
				Globals.UnPack(reader, out _IsBlacklist);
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

		public const byte Id = 5;

		#endregion Public Members

		#region Public Properties

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 5;

		public override string Func_Name => "VerifyCapabilitiesWithOWire";

		/// <summary>
		/// 254 is 0xFE written in decimal, the same interface id that other classes here write in
		/// hex.
		/// </summary>
		public override byte Func_InterfaceId => 254;
		public override TU16 DefaultTimeOut => (TU16) 20;

		#endregion Public Properties
	}
}
