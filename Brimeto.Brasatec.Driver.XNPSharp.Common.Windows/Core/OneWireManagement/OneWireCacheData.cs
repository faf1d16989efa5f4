using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.OneWireManagement
{
	[Brimeto.Types.Data]	
	internal class OneWireCacheData : DeviceValueType
	{
		private TU64 _address;
		private TBlob _data;
		private TU32 _position;

		/// <summary>
		/// Ordered index identifier of the type. This is sent to the server to identify the desired
		/// type.
		/// </summary>
        public const ushort TypeId = 6145;
		
        /// <summary>
		/// Attributes of the OneWireManagement. Type 'OneWireCacheData'
		/// </summary>
		public OneWireCacheData()
		{
			Address = new TU64();			Data = new TBlob();			Position = new TU32();						
		}
		
		public OneWireCacheData(TU64 address , TBlob data , TU32 position)				
		{
		
			Address = address;
			Data = data;
			Position = position;
			
		}
		
		
		
		/// <summary>
		/// 64-bit address of the 1W device  
		/// </summary>
		public TU64 Address { get { return _address; } set { _address = value; } }
		/// <summary>
		/// Data, if any, captured from the device in the last poll  
		/// </summary>
		public TBlob Data { get { return _data; } set { _data = value; } }
		/// <summary>
		/// Time, measured in ticks since the last Clear command was executed, that the data was captured  
		/// </summary>
		public TU32 Position { get { return _position; } set { _position = value; } }
		/// <summary>
		/// Returns the TypeId constant 6145.
		/// </summary>
		public override ushort Type_Id 
		{
        	get 
        	{
        		 return TypeId; 
        	}
		}
				
		/// <summary>
		/// Always returns 0, so every instance hashes alike and hashed collections of this type
		/// fall back to Equals.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (obj == null) {
				return false;
			}
			// Only an exact OneWireCacheData type is compared field by field. Any other type goes
			// to base.Equals.
			if (obj.GetType() == typeof(OneWireCacheData)) {
				OneWireCacheData stru = (OneWireCacheData)obj;
				// All three fields must match: address, then data, then position.
				if (!Address.Equals(stru.Address)) {
					return false;
				}
				
				if (!Data.Equals(stru.Data)) {
					return false;
				}
				
				if (!Position.Equals(stru.Position)) {
					return false;
				}
				
				
				return true;
			}
			return base.Equals(obj);
		}
		
		public static bool operator == (OneWireCacheData a, OneWireCacheData b)
		{
			// The casts to object avoid calling this operator again. Two nulls are equal, and one
			// null is unequal.
			if (((object)a == null) || ((object)b == null)) {
				return (object)a == null && (object)b == null;
			}
			return a.Equals(b);
		}
		
		public static bool operator != (OneWireCacheData a, OneWireCacheData b)
		{
			return !(a==b);
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
           	 try
           	 {
	             // Written in the order address, data, position.
	             _address.ToBinaryStream(writer);
	            _data.ToBinaryStream(writer);
	            _position.ToBinaryStream(writer);
			}
            catch
            {
            	throw;
            }
		
		}
	}
}
