using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CommonTypes
{
	/// <summary>
	/// Contains information about a mounted device.
	/// </summary>
	[Data]
	internal class MountedDeviceV1 : DeviceValueType
	{
		/// <summary>
		/// Gets or sets the device capability ID of an attached device.
		/// </summary>
		public TU16 DeviceCapabilityId
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets the device's position.
		/// </summary>
		public TStringA DevicePosition
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets the device's serial number.
		/// </summary>
		public TU32 DeviceSerial
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets the hub chain of the device.
		/// </summary>
		public TU32 HubChain
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets the executable command of the device.
		/// </summary>
		public TStringA ExecutableCommand
		{
			get;set;
		}

		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public const UInt16 TypeId = 53;
		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public override UInt16 Type_Id
		{
			// Returns the per-class constant so each value type identifies itself by a distinct
			// id; the ids here are 53, 55, 56 and 57.
			get { return TypeId;}
		}

		/// <summary>
		/// Every field starts as a new default wrapper so Equals and serialization never meet a
		/// null field on a default-built instance.
		/// </summary>
		public MountedDeviceV1()
		{
			DeviceCapabilityId = new TU16();
			DeviceSerial = new TU32();
			HubChain = new TU32();
			DevicePosition = new TStringA();
			ExecutableCommand = new TStringA();
		}

		/// <summary>
		/// Arguments are stored as given, not copied or null-checked; the caller must not pass null
		/// if Equals will be used.
		/// </summary>
		public MountedDeviceV1(TU16 deviceCapabilityId, TStringA devicePosition, TU32 deviceSerial, TU32 hubChain, TStringA executableCommand)
		{
			DeviceCapabilityId = deviceCapabilityId;
			HubChain = hubChain;
			DevicePosition = devicePosition;
			ExecutableCommand = executableCommand;
			DeviceSerial = deviceSerial;
		}

		/// <summary>
		/// Compute a hash function for use in Hash sets and dictionaries.
		/// </summary>
		/// <returns>A value to use in a hash set or dictionary for representing a unique set of values.</returns>
		public override int GetHashCode()
		{
			// Every instance hashes to 0, so hash sets and dictionary keys stay consistent with
			// Equals but put all entries in one bucket.
			return 0;
		}

		/// <summary>
		/// Determines if this instance equals another object.
		/// </summary>
		/// <param name="obj">Object to test for equality.</param>
		/// <returns>Test result.</returns>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// The exact type is compared, so a derived instance never takes the field-by-field
			// path; such objects fall through to the base comparison.
			if (obj.GetType() == typeof(MountedDeviceV1))
			{
				MountedDeviceV1 other = (MountedDeviceV1)obj;
				// Each field's Equals is called on this instance's value, so a null field set
				// through the property or the value constructor throws here rather than returning
				// false.
				if (!DeviceCapabilityId.Equals(other.DeviceCapabilityId))
					return false;

				if (!DevicePosition.Equals(other.DevicePosition))
					return false;
				if (!DeviceSerial.Equals(other.DeviceSerial))
					return false;
				if (!HubChain.Equals(other.HubChain))
					return false;
				if (!ExecutableCommand.Equals(other.ExecutableCommand))
					return false;
				return true;
			}
			return base.Equals(obj);
		}

		/// <summary>
		/// Standard Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of Equals</returns>
		public static bool operator ==(MountedDeviceV1 a, MountedDeviceV1 b)
		{
			// The casts to object avoid recursing into this operator; two nulls are equal, one
			// null is not.
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}

		/// <summary>
		/// Standard not Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of not Equals</returns>
		public static bool operator !=(MountedDeviceV1 a, MountedDeviceV1 b)
		{
			return !(a == b);
		}
	}

	/// <summary>
	/// Contains version information about a given part.
	/// </summary>
	[Data]
	internal class VersionNumber : DeviceValueType
	{
		/// <summary>
		/// Gets or sets major version number.
		/// </summary>
		public TU32 Major
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets minor version number.
		/// </summary>
		public TU32 Minor
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets build version number.
		/// </summary>
		public TU32 Build
		{
			get;set;
		}

		/// <summary>
		/// Gets or sets revision version number.
		/// </summary>
		public TU32 Revision
		{
			get;set;
		}

		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public const UInt16 TypeId = 55;
		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public override UInt16 Type_Id
		{
			get { return TypeId;}
		}

		/// <summary>
		/// All parts start as new default wrappers so Equals never dereferences null on a
		/// default-built instance.
		/// </summary>
		public VersionNumber()
		{
			Major = new TU32();
			Minor = new TU32();
			Build = new TU32();
			Revision = new TU32();
		}

		/// <summary>
		/// Arguments are stored as given and not null-checked.
		/// </summary>
		public VersionNumber(TU32 major, TU32 minor, TU32 build, TU32 revision)
		{
			Major = major;
			Minor = minor;
			Build = build;
			Revision = revision;
		}

		/// <summary>
		/// Compute a hash function for use in Hash sets and dictionaries.
		/// </summary>
		/// <returns>A value to use in a hash set or dictionary for representing a unique set of values.</returns>
		public override int GetHashCode()
		{
			// Every instance hashes to 0; this matches Equals but turns hashed lookups into linear
			// scans.
			return 0;
		}

		/// <summary>
		/// Determines if this instance equals another object.
		/// </summary>
		/// <param name="obj">Object to test for equality.</param>
		/// <returns>Test result.</returns>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// The exact type is compared, so derived types fall through to the base comparison;
			// all four parts must match.
			if (obj.GetType() == typeof(VersionNumber))
			{
				VersionNumber other = (VersionNumber)obj;
				if (!Major.Equals(other.Major))
					return false;

				if (!Minor.Equals(other.Minor))
					return false;
				if (!Build.Equals(other.Build))
					return false;
				if (!Revision.Equals(other.Revision))
					return false;
				return true;
			}
			return base.Equals(obj);
		}

		/// <summary>
		/// Standard Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of Equals</returns>
		public static bool operator ==(VersionNumber a, VersionNumber b)
		{
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}

		/// <summary>
		/// Standard not Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of not Equals</returns>
		public static bool operator !=(VersionNumber a, VersionNumber b)
		{
			return !(a == b);
		}
	}

	/// <summary>
	/// Contains version informationa about a given package.
	/// </summary>
	[Data]
	internal class PackageVersion : DeviceValueType
	{
		private TStringA tag;
		private TU32 major;
		private TU32 minor;
		private TU32 revision;

		/// <summary>
		/// Gets or sets the package Tag (Name).
		/// </summary>
		public TStringA Tag
		{
			get { return tag; }
			set { tag = value; }
		}

		/// <summary>
		/// Gets or sets the package major version number.
		/// </summary>
		public TU32 Major
		{
			get { return major; }
			set { major = value; }
		}

		/// <summary>
		/// Gets or sets the package minor version number.
		/// </summary>
		public TU32 Minor
		{
			get { return minor; }
			set { minor = value; }
		}

		/// <summary>
		/// Gets or sets the package revision version number.
		/// </summary>
		public TU32 Revision
		{
			get { return revision; }
			set { revision = value; }
		}

		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public const UInt16 TypeId = 56;
		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public override UInt16 Type_Id
		{
			get { return TypeId;}
		}

		/// <summary>
		/// All fields start as new default wrappers so serialization and Equals have values to work
		/// on.
		/// </summary>
		public PackageVersion()
		{
			Tag = new TStringA();
			Major = new TU32();
			Minor = new TU32();
			Revision = new TU32();
		}

		/// <summary>
		/// Arguments are stored as given and not null-checked; a null field makes ToBinaryStream
		/// and Equals throw.
		/// </summary>
		public PackageVersion(TStringA tag, TU32 major, TU32 minor, TU32 revision)
		{
			Tag = tag;
			Major = major;
			Minor = minor;
			Revision = revision;
		}

		/// <summary>
		/// Compute a hash function for use in Hash sets and dictionaries.
		/// </summary>
		/// <returns>A value to use in a hash set or dictionary for representing a unique set of values.</returns>
		public override int GetHashCode()
		{
			// Every instance hashes to 0; this matches Equals but turns hashed lookups into linear
			// scans.
			return 0;
		}

		/// <summary>
		/// Determines if this instance equals another object.
		/// </summary>
		/// <param name="obj">Object to test for equality.</param>
		/// <returns>Test result.</returns>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// The exact type is compared; the tag and all three numbers must match.
			if (obj.GetType() == typeof(PackageVersion))
			{
				PackageVersion other = (PackageVersion)obj;
				if (!Tag.Equals(other.Tag))
					return false;

				if (!Major.Equals(other.Major))
					return false;
				if (!Minor.Equals(other.Minor))
					return false;
				if (!Revision.Equals(other.Revision))
					return false;
				return true;
			}
			return base.Equals(obj);
		}

		/// <summary>
		/// Standard Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of Equals</returns>
		public static bool operator ==(PackageVersion a, PackageVersion b)
		{
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}

		/// <summary>
		/// Standard not Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of not Equals</returns>
		public static bool operator !=(PackageVersion a, PackageVersion b)
		{
			return !(a == b);
		}

		/// <summary>
		/// Converts a single PackageVersion type to a binary stream
		/// </summary>
		/// <param name="writer">The binary write to send this too</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			// Field order here is the wire order and must stay in step with ParseBinaryStream.
			try
			{
				Tag.ToBinaryStream(writer);
				Major.ToBinaryStream(writer);
				Minor.ToBinaryStream(writer);
				Revision.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Parse a binary stream to get this item
		/// </summary>
		/// <param name="reader">The binary reader object to parse</param>
		/// <param name="count">Expected count</param>
		public override void ParseBinaryStream(BinaryReader reader, Int32 count)
		{
			// Fields are read in the order Tag, Major, Minor, Revision, matching ToBinaryStream;
			// changing either order breaks round-tripping. The count argument is not consulted
			// here.
			try
			{
				// UnPack writes through out parameters, which is why this type keeps explicit
				// backing fields instead of auto-properties.
				Globals.UnPack(reader, out tag);
				Globals.UnPack(reader, out major);
				Globals.UnPack(reader, out minor);
				Globals.UnPack(reader, out revision);
				// Parsed is marked Complete only after all four fields unpack; any exception marks
				// it Failed and is rethrown, so callers still see the original error.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}

	/// <summary>
	/// Device instance contains device type and serial number data.
	/// </summary>
	[Data]
	internal class DeviceInstance : DeviceValueType
	{
		/// <summary>
		/// Type of the device.
		/// </summary>
		public TU8 Type
		{
			get;set;
		}

		/// <summary>
		/// Serial number of the device.
		/// </summary>
		public TU32 Serial
		{
			get;set;
		}

		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public const UInt16 TypeId = 57;
		/// <summary>
		/// The device's Type Id.
		/// </summary>
		public override UInt16 Type_Id
		{
			get { return TypeId;}
		}

		/// <summary>
		/// Both fields start as new default wrappers so serialization and Equals have values to
		/// work on.
		/// </summary>
		public DeviceInstance()
		{
			Type = new TU8();
			Serial = new TU32();
		}

		/// <summary>
		/// Arguments are stored as given and not null-checked.
		/// </summary>
		public DeviceInstance(TU8 type, TU32 serial)
		{
			Type = type;
			Serial = serial;
		}

		/// <summary>
		/// Compute a hash function for use in Hash sets and dictionaries.
		/// </summary>
		/// <returns>A value to use in a hash set or dictionary for representing a unique set of values.</returns>
		public override int GetHashCode()
		{
			// Every instance hashes to 0; this matches Equals but turns hashed lookups into linear
			// scans.
			return 0;
		}

		/// <summary>
		/// Determines if this instance equals another object.
		/// </summary>
		/// <param name="obj">Object to test for equality.</param>
		/// <returns>Test result.</returns>
		public override bool Equals(object obj)
		{
			if (obj == null) return false;
			// The exact type is compared; both the type byte and the serial must match.
			if (obj.GetType() == typeof(DeviceInstance))
			{
				DeviceInstance other = (DeviceInstance)obj;
				if (!Type.Equals(other.Type))
					return false;

				if (!Serial.Equals(other.Serial))
					return false;
				return true;
			}
			return base.Equals(obj);
		}

		/// <summary>
		/// Standard Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of Equals</returns>
		public static bool operator ==(DeviceInstance a, DeviceInstance b)
		{
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}

		/// <summary>
		/// Standard not Equals override
		/// </summary>
		/// <param name="a">First Object</param>
		/// <param name="b">Second Object</param>
		/// <returns>Test Result of not Equals</returns>
		public static bool operator !=(DeviceInstance a, DeviceInstance b)
		{
			return !(a == b);
		}

		/// <summary>
		/// Converts a value to a binary stream
		/// </summary>
		/// <param name="writer">Stream to convert to </param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			// The type is written before the serial; any reader of this data must use the same
			// order.
			try
			{
				Type.ToBinaryStream(writer);
				Serial.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}

}
