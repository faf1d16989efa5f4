/*
 * Wraps a TArray of FileInfo entries as a single device data value. Serialisation is delegated
 * entirely to the array object in both directions. The UpdateInfos property exposes the array as
 * FileInfo[] through TArray's explicit conversions, and assigning to it converts back the other
 * way.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class UpdateInfoList : DeviceValueType
	{
		private TArray<FileInfo> updateInfos;

		public const ushort UpdateInfoListTypeId = 3601;

		public UpdateInfoList()
		{
			updateInfos = new TArray<FileInfo>();
		}

		public UpdateInfoList(TArray<FileInfo> updateInfos)
		{
			this.updateInfos = updateInfos;
		}

		public FileInfo[] UpdateInfos
		{
			get
			{
				// Each get converts the stored TArray through its explicit conversion, so callers
				// see a FileInfo[] instead of the TArray held internally.
				return (FileInfo[])updateInfos;
			}
			set
			{
				updateInfos = (TArray<FileInfo>)value;
			}
		}

		public override ushort Type_Id => 3601;

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			if (obj.GetType() == typeof(UpdateInfoList))
			{
				UpdateInfoList other = (UpdateInfoList)obj;
				// Equality rests entirely on TArray's Equals, so whether element order or element
				// values matter is decided there.
				if (updateInfos.Equals(other.updateInfos))
				{
					return true;
				}
				return false;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(UpdateInfoList a, UpdateInfoList b)
		{
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			if ((object)b == null)
			{
				return true;
			}
			return false;
		}

		public static bool operator !=(UpdateInfoList a, UpdateInfoList b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				updateInfos.ToBinaryStream(writer);
			}
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out updateInfos);
				// Complete is set only after the whole array has been unpacked.
				base.Parsed = ParsedStatus.Complete;
			}
			catch
			{
				// On any failure the status becomes Failed and the exception propagates unchanged.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
