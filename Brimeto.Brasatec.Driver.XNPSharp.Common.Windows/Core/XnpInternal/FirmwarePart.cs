/*
 * Holds one firmware part as a device value type with type id 258, made of a name string, a 32-bit
 * part id and a version number. Parsing reads these three fields in that order from a binary
 * reader. Equality compares the same three fields when the other object is exactly a FirmwarePart.
 */
using System;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System.Xml.Serialization;
#pragma warning disable 179

namespace Brimeto.Core.XnpInternal
{
	[Data]
	internal class FirmwarePart : DeviceValueType
	{
		private TStringA _name = new TStringA();

		private TU32 _partId = new TU32();

		private VersionNumber _version = new VersionNumber();

		public const UInt16 TypeId = 258;

		public FirmwarePart()
		{
		}

		public FirmwarePart(TStringA name, TU32 partId, VersionNumber version)
		{
			_name = name;
			_partId = partId;
			_version = version;
		}

		public TStringA Name
		{
			get
			{
				return _name;
			}
			set
			{
				_name = value;
			}
		}

		public TU32 PartId
		{
			get
			{
				return _partId;
			}
			set
			{
				_partId = value;
			}
		}

		public VersionNumber Version
		{
			get
			{
				return _version;
			}
			set
			{
				_version = value;
			}
		}

		public override UInt16 Type_Id
		{
			get { return 258; }
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			checked
			{
				if (obj == null)
				{
					return false;
				}
				// Subclasses and unrelated types go to the base comparison, so field-by-field
				// comparison applies only when the runtime type is exactly FirmwarePart.
				if (obj.GetType() != typeof(FirmwarePart))
				{
					return base.Equals(obj);
				}
				FirmwarePart firmwarePart = (FirmwarePart)obj;
				if (!this._name.Equals(firmwarePart._name))
				{
					return false;
				}
				if (!this._partId.Equals(firmwarePart._partId))
				{
					return false;
				}
				if (!this._version.Equals(firmwarePart._version))
				{
					return false;
				}
				return true;
			}
		}

		/// <summary>
		/// Two null references are equal, and a null left operand with a non-null right one is
		/// unequal. Every other case is decided by Equals, which returns false for a null right
		/// operand.
		/// </summary>
		public static bool operator ==(FirmwarePart a, FirmwarePart b)
		{
			if ((object)a == null)
			{
				if ((object)b == null)
				{
					return true;
				}
			}
			if ((object)a == null)
			{
				return false;
			}
			return a.Equals(b);
		}

		public static bool operator !=(FirmwarePart a, FirmwarePart b)
		{
			return !(a == b);
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				checked
				{
					// The order name, part id, version sets the wire layout, and any reordering
					// would misread every field that follows.
					Globals.UnPack<TStringA>(reader, out this._name);
					Globals.UnPack<TU32>(reader, out this._partId);
					Globals.UnPack<VersionNumber>(reader, out this._version);
					this.Parsed = ParsedStatus.Complete;
				}
			}
			catch (Exception ex)
			{
				// An exception from any unpack step marks the part Failed before it is rethrown,
				// so callers can tell a partial read from a complete one.
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
