/*
 * Carries a device event from the server, function id 115 on interface 1, whose payload is an
 * array of UnitSyncTime entries. The array is written and read as one TArray value. The Unit
 * property presents that value as a plain UnitSyncTime array through explicit casts in both
 * directions.
 */
using Brimeto.Types.Devices;
using System;
using System.IO;
using Brimeto.Types;
using System.Xml.Serialization;
using System.ComponentModel;
#pragma warning disable 179

namespace Brimeto.Core.XnpInternal
{
	[DeviceEvent]
	internal class MyCurrentSystemTime_Event : DeviceEventFromServer<MyCurrentSystemTime_Event>
	{
		public const Byte Id = 115;

		private TArray<UnitSyncTime> _unit = new TArray<UnitSyncTime>();

		public MyCurrentSystemTime_Event()
		{
		}

		public MyCurrentSystemTime_Event(TArray<UnitSyncTime> unit)
		{
			this._unit = unit;
		}

		/// <summary>
		/// The getter and setter convert with explicit casts between TArray&lt;UnitSyncTime&gt; and
		/// UnitSyncTime[] and do not hold the array directly.
		/// </summary>
		public UnitSyncTime[] Unit
		{
			get
			{
				return (UnitSyncTime[])this._unit;
			}
			set
			{
				this._unit = (TArray<UnitSyncTime>)value;
			}
		}

		public override Byte Func_Id
		{
			get { return 115; }
		}

		[DefaultValue(false)]
		public override Boolean IsInternal
		{
			get { return false; }
		}

		public override String Func_Name
		{
			get { return "MyCurrentSystemTime"; }
		}

		public override Byte Func_InterfaceId
		{
			get { return 1; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				checked
				{
					this._unit.ToBinaryStream(writer);
				}
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				checked
				{
					// The whole payload is unpacked in one call, and if it fails, Parsed becomes
					// Failed before the exception propagates.
					Globals.UnPack<TArray<UnitSyncTime>>(reader, out this._unit);
					this.Parsed = ParsedStatus.Complete;
				}
			}
			catch (Exception ex)
			{
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
