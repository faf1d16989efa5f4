/*
 * Pairs a TU32 address with a TU32 data value as a DeviceValueType tagged with type id 0x0B03.
 * Pairs are compared field by field, and the address is written to the binary stream before the
 * data.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class MemoryWriteValue: DeviceValueType
	{
		TU32 _address;
		TU32 _data;
		
		public const ushort MemoryWriteValueId = 0x0B03;
		public MemoryWriteValue()
		{
 			_address = new TU32();
 			_data = new TU32();
		}
		
		public MemoryWriteValue(
			TU32 address, 
			TU32 data
			)
		{
 			_address = address;
 			_data = data;
		}
		
		#region Properties Definition
		public TU32 Address
		{
				get {  return _address; }
				set { _address = value; }
		}
		public TU32 Data
		{
				get {  return _data; }
				set { _data = value; }
		}
		#endregion
		
		public override ushort Type_Id { get { return MemoryWriteValueId; } }
		
		/// <summary>
		/// The hash code is constant for every instance, so equality rests on Equals alone.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			// Objects of another exact type, subclasses included, are passed to the base
			// comparison.
			if (obj.GetType() != typeof(MemoryWriteValue))
				return base.Equals(obj);
			MemoryWriteValue other = (MemoryWriteValue)obj;
			if (!this._address.Equals(other._address))
				return false;
			if (!this._data.Equals(other._data))
				return false;
			return true;
		}
		
		/// <summary>
		/// Null on both sides counts as equal, and null on the left side alone counts as unequal. A
		/// null right side reaches Equals, which returns false.
		/// </summary>
		public static bool operator == (MemoryWriteValue a, MemoryWriteValue b)
		{
			if (object.ReferenceEquals(a, null))
			{
				if (object.ReferenceEquals(b, null)) return true;
				return false;
			}
			return a.Equals(b);
		}
		
		public static bool operator != (MemoryWriteValue a, MemoryWriteValue b)
		{
			return !(a == b);
		}
		
		/// <summary>
		/// The stream layout is the address followed by the data, each written by its own
		/// ToBinaryStream.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
															((DeviceValueType)this.Address).ToBinaryStream(writer);
																		((DeviceValueType)this.Data).ToBinaryStream(writer);
							}
			catch (System.Exception)
			{
				throw;
			}
		}
	}
}
