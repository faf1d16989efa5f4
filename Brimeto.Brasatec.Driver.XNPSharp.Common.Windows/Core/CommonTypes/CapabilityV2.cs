/*
 * Holds one device capability record: its type, a 16-bit id, three status values, name, revision
 * and serial strings, a list of 16-bit dependency ids and the reporting device instance.
 * ToBinaryStream writes these ten fields in a fixed order, and ParseBinaryStream reads them back
 * in that same order, so the two methods must change together. Equals compares every field, while
 * GetHashCode returns a constant. ParseBinaryStream records its outcome in Parsed, either Complete
 * or Failed.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace Brimeto.Core.CommonTypes
{
	[Data]
	class CapabilityV2 : DeviceValueType
	{
		#region Properties
		private CapabilityType _type;
		private TU16 _id; 
		private CapabilityStatus _valid; 
		private CapabilityStatus _factoryCalibrated;
		private CapabilityStatus _userCalibrated;
		private TStringA _name;
		private TStringA _revision;
		private TStringA _serial;
		private TArray<TU16> _dependencies;
		private DeviceInstance _reporter;
		#endregion
		
		#region Constructors
		//Empty constructor
		//Used by DataParser for deserializing.
		public CapabilityV2() 
		{
			// The parameterless constructor starts from None and InvalidValue rather than a parsed
			// value, so fields that a failed parse never reaches keep these markers.
			_type = CapabilityType.None;
			_id = new TU16();
			_valid = CapabilityStatus.InvalidValue;
			_factoryCalibrated = CapabilityStatus.InvalidValue;
			_userCalibrated = CapabilityStatus.InvalidValue;
			_name = new TStringA();
			_revision = new TStringA();
			_serial = new TStringA();
			_dependencies = new TArray<TU16>();
			_reporter = new DeviceInstance();
		}
		
		//Complete constructor (provides code completion)
		public CapabilityV2( 
			CapabilityType type,
			TU16 id,
			CapabilityStatus valid,
			CapabilityStatus factoryCalibrated,
			CapabilityStatus userCalibrated,
			TStringA name,
			TStringA revision,
			TStringA serial,
			TArray<TU16> dependencies,
			DeviceInstance reporter) {
        
			_type = type;
			_id = id;
			_valid = valid;
			_factoryCalibrated = factoryCalibrated;
			_userCalibrated = userCalibrated;
			_name = name;
			_revision = revision;
			_serial = serial;
			_dependencies = dependencies;
			_reporter = reporter;
		}
		#endregion

		public CapabilityType Type { get { return _type; } set { _type = value; } }
		public TU16 Id { get { return _id; } set { _id = value; } }
		public CapabilityStatus Valid { get { return _valid; } set { _valid = value; } }
		public CapabilityStatus FactoryCalibrated { get { return _factoryCalibrated; } set { _factoryCalibrated = value; } }
		public CapabilityStatus UserCalibrated { get { return _userCalibrated; } set { _userCalibrated = value; } }
		public TStringA Name { get { return _name; } set { _name = value; } }
		public TStringA Revision { get { return _revision; } set { _revision = value; } }
		public TStringA Serial { get { return _serial; } set { _serial = value; } }
		public TU16[] Dependencies { get { return (TU16[])_dependencies; } set { _dependencies = (TArray<TU16>)value; } }
		public DeviceInstance Reporter { get { return _reporter; } set { _reporter = value; } }
		/// <summary>
		/// Type_Id returns this constant through the base type, so every instance reports the same
		/// type id.
		/// </summary>
		public const UInt16 TypeId = 64;
		override public UInt16 Type_Id { get { return TypeId; } }

		public override int GetHashCode()
		{
			// A constant hash keeps equal objects' hashes equal, but every instance lands in the
			// same bucket of a hash-based collection.
			return 0; //never used for hashing
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			// The exact type match means any other type, including a subclass, is judged by the
			// base class's Equals instead of by fields.
			if (obj.GetType() != typeof(CapabilityV2)) return base.Equals(obj);
            
			//get pointer to object to cast
			CapabilityV2 o = (CapabilityV2)obj;
		
			// Fields are compared in declaration order, and the method returns false at the first
			// one that differs.
			if (!_type.Equals(o._type)) return false;
			if (!_id.Equals(o._id)) return false;
			if (!_valid.Equals(o._valid)) return false;
			if (!_factoryCalibrated.Equals(o._factoryCalibrated)) return false;
			if (!_userCalibrated.Equals(o._userCalibrated)) return false;
			if (!_name.Equals(o._name)) return false;
			if (!_revision.Equals(o._revision)) return false;
			if (!_serial.Equals(o._serial)) return false;
			if (!_dependencies.Equals(o._dependencies)) return false;
			if (!_reporter.Equals(o._reporter)) return false;
			return true;
		}

		/// <returns>true iff the parameters are considered equal</returns>
		public static bool operator ==(CapabilityV2 a, CapabilityV2 b)
		{
			// If a is null, they are equal only if b is null too.
			if ((object)a == null)
				return (object)b == null;
            
			// Here a is non-null, so Equals decides the result, and a null b makes it false.
			return a.Equals(b);
		}

		/// <returns>true iff the parameters are not considered equal</returns>
		public static bool operator !=(CapabilityV2 a, CapabilityV2 b)
		{
			return !(a == b);
		}
        
		#region IBinarySerializable Members
		//Used by the data manager to convert to a stream of bytes
		override public void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Enum fields go through the shared WriteEnum helper, while the other fields
				// serialize themselves. The order here is the wire layout that ParseBinaryStream
				// expects.
				CalrivoSerializeRoot.WriteEnum<CapabilityType>(_type, writer);
				_id.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<CapabilityStatus>(_valid, writer);
				CalrivoSerializeRoot.WriteEnum<CapabilityStatus>(_factoryCalibrated, writer);
				CalrivoSerializeRoot.WriteEnum<CapabilityStatus>(_userCalibrated, writer);
				_name.ToBinaryStream(writer);
				_revision.ToBinaryStream(writer);
				_serial.ToBinaryStream(writer);
				_dependencies.ToBinaryStream(writer);
				_reporter.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// A bare rethrow keeps the original stack trace, and any bytes already written
				// stay in the writer.
				throw;
			}
		}
        
		//Used by the data manager to convert to a strongly typed data object
		override public void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			try
			{
				// Each read advances the reader, so this sequence must mirror ToBinaryStream field
				// for field.
				_type = (CapabilityType)CalrivoSerializeRoot.ReadEnum<CapabilityType>(reader);
				Globals.UnPack<TU16>(reader, out _id);
				_valid = (CapabilityStatus)CalrivoSerializeRoot.ReadEnum<CapabilityStatus>(reader);
				_factoryCalibrated = (CapabilityStatus)CalrivoSerializeRoot.ReadEnum<CapabilityStatus>(reader);
				_userCalibrated = (CapabilityStatus)CalrivoSerializeRoot.ReadEnum<CapabilityStatus>(reader);
				Globals.UnPack<TStringA>(reader, out _name);
				Globals.UnPack<TStringA>(reader, out _revision);
				Globals.UnPack<TStringA>(reader, out _serial);
				Globals.UnPack<TArray<TU16>>(reader, out _dependencies);
				Globals.UnPack<DeviceInstance>(reader, out _reporter);
				// Parsed becomes Complete only after all ten fields have been read without an
				// exception.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// On failure the object is marked Failed before the exception is rethrown. Fields
				// read before the failure hold new values, and the rest keep their earlier ones.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
