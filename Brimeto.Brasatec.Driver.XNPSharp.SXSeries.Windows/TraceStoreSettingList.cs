/*
 * Wraps a list of TraceStoreStartSetting entries as variable 4865 in category 32 on interface 19.
 * The list is held as a TArray and exposed as a plain array through explicit conversions in both
 * directions. ToBinaryStream writes the whole TArray and ParseBinaryStream unpacks it back,
 * setting Parsed. Equality delegates to the TArray's own Equals, the operators handle nulls, and
 * the hash is a constant 0.
 */
namespace DeviceMessages
{
	[Brimeto.Types.VariableAttribute()]
	internal class TraceStoreSettingList : Brimeto.Types.Devices.VariableType
	{
		
		private Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceStoreStartSetting> _TraceSettingList;
		
		public const ushort TraceSettingListVariableId = 4865;
		
		public TraceStoreSettingList()
		{
			this._TraceSettingList = new Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceStoreStartSetting>();
		}
		
		public TraceStoreSettingList(Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceStoreStartSetting> traceSettingList)
		{
			this._TraceSettingList = traceSettingList;
		}
		
		/// <summary>
		/// Both accessors go through TArray's explicit conversion operators, so whether elements
		/// are copied or shared between the array and the stored list depends on those operators.
		/// </summary>
		public Brimeto.Core.DeviceCommon.TraceStoreStartSetting[] TraceSettings
		{
			get
			{
				return (Brimeto.Core.DeviceCommon.TraceStoreStartSetting[])this._TraceSettingList;
			}
			set
			{
				this._TraceSettingList = (Brimeto.Types.TArray<Brimeto.Core.DeviceCommon.TraceStoreStartSetting>)value;
			}
		}
		
		/// <summary>
		/// System.UInt16	VariableId
		/// </summary>
		
		public override ushort Variable_Id
		{
			get
			{
				return TraceSettingListVariableId;
			}
		}
		
		/// <summary>
		/// System.UInt16	Category	devTypes
		/// </summary>
		
		public override ushort Category
		{
			get
			{
				return 32;
			}
		}
		
		/// <summary>
		/// System.Byte	InterfaceId	Device interface Id.
		/// </summary>
		
		public override byte Func_InterfaceId
		{
			get
			{
				return 19;
			}
		}
		
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (((object)(obj)) == null)
			{
				return false;
			}
			// Only an exact TraceStoreSettingList is compared by its list, and TArray.Equals
			// decides whether two lists match.
			if (obj.GetType() == typeof(TraceStoreSettingList))
			{
				TraceStoreSettingList other = ((TraceStoreSettingList)(obj));
				if ((this._TraceSettingList.Equals(other._TraceSettingList) == true))
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			else
			{
				return base.Equals(obj);
			}
		}
		
		public static bool operator ==(TraceStoreSettingList a, TraceStoreSettingList b)
		{
			// Two nulls compare equal, and a null left side against a non-null right is unequal;
			// any other case is left to Equals.
			if ((((object)(a)) == null) 
						&& (((object)(b)) == null))
			{
				return true;
			}
			if (((object)(a)) == null)
			{
				return false;
			}
			return a.Equals(b);
		}
		
		public static bool operator !=(TraceStoreSettingList a, TraceStoreSettingList b)
		{
			return (a == b) == false;
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				this._TraceSettingList.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// One UnPack call restores the whole list, matching the single ToBinaryStream call
				// that writes it.
				Brimeto.Types.Globals.UnPack(reader, out this._TraceSettingList);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
}
