using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace Brimeto.Core.CommonTypes
{
	/// <summary>
	/// Per-device capability list; equality compares serial, type and the whole capability array.
	/// </summary>
	[Data]
	class CapabilityList : DeviceValueType
	{
		#region Properties
		private TU32 _deviceSerial;
		private TU8 _deviceType;
		private TArray<global::Brimeto.Core.CommonTypes.Capability> _capabilities;
		#endregion
		
		#region Constructors
		//Empty constructor
		//Used by DataParser for deserializing.
		public CapabilityList() 
		{
			_deviceSerial = new TU32();
			_deviceType = new TU8();
			_capabilities = new TArray<Capability>();
		}
		
		//Complete constructor (provides code completion)
		public CapabilityList( 
			TU32 deviceSerial,
			TU8 deviceType,
			TArray<Capability> capabilities) {
        
			_deviceSerial = deviceSerial;
			_deviceType = deviceType;
			_capabilities = capabilities;
		}
		#endregion

		public TU32 DeviceSerial { get { return _deviceSerial; } set { _deviceSerial = value; } }
		public TU8 DeviceType { get { return _deviceType; } set { _deviceType = value; } }
		public Capability[] Capabilities { get { return (Capability[])_capabilities; } set { _capabilities = (TArray<Capability>)value; } }
		/// <summary>
		/// Identifies this record in the binary message format and must not clash with other TypeId
		/// values.
		/// </summary>
		public const UInt16 TypeId = 54;
		override public UInt16 Type_Id { get { return TypeId; } }

		public override int GetHashCode()
		{
			// A constant hash keeps equal lists hashing alike but makes hashed collections degrade
			// to linear lookups.
			return 0; //never used for hashing
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			// Objects of any other type, including subclasses, fall back to the base comparison.
			if (obj.GetType() != typeof(CapabilityList)) return base.Equals(obj);
            
			//get pointer to object to cast
			CapabilityList o = (CapabilityList)obj;
		
			if (!_deviceSerial.Equals(o._deviceSerial)) return false;
			if (!_deviceType.Equals(o._deviceType)) return false;
			if (!_capabilities.Equals(o._capabilities)) return false;
			return true;
		}

		/// <returns>true iff the parameters are considered equal</returns>
		public static bool operator ==(CapabilityList a, CapabilityList b)
		{
			// If a is null, they are equal only if b is null too.
			if ((object)a == null)
				return (object)b == null;
            
			return a.Equals(b);
		}

		/// <returns>true iff the parameters are not considered equal</returns>
		public static bool operator !=(CapabilityList a, CapabilityList b)
		{
			return !(a == b);
		}
        
		#region IBinarySerializable Members
		//Used by the data manager to convert to a stream of bytes
		override public void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Writes serial, type and array in this order; no ParseBinaryStream override is
				// shown here, so any reader must follow the same order.
				_deviceSerial.ToBinaryStream(writer);
				_deviceType.ToBinaryStream(writer);
				_capabilities.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
        
		#endregion
	}
}
