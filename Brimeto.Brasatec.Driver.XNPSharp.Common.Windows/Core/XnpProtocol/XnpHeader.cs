using System;

using Brimeto.Types.Devices;
using Brimeto.Types;

namespace Brimeto.Core.XnpProtocol
{
	/// <summary>
	/// Xnp Header
	/// </summary>
	[global::Brimeto.Types.Data]
	internal class XnpHeader : DeviceValueType
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public XnpHeader()
			: base()
		{
			CoreVersion = new TU8(0x0);
			// A default header uses packet type Xnp with every numeric field zero, checksum
			// included.
			Type = PackageType.Xnp;
			ToAddress = new TU16(0x0);
			FromAddress = new TU16(0x0);
			PackageSize = new TU16(0x0);
			Counter = new TU16(0x0);
			Checksum = new TU32(0x0);
		}

		/// <summary>
		/// The constructor
		/// </summary>
		public XnpHeader(TU8 coreVersion,
			PackageType type,
			TU16 toAddress,
			TU16 fromAddress,
			TU16 packageSize,
			TU16 counter,
			TU32 checksum)
			: base()
		{
			// Arguments are stored as given; size, counter and checksum are not computed or
			// checked here.
			CoreVersion = coreVersion;
			Type = type;
			ToAddress = toAddress;
			FromAddress = fromAddress;
			PackageSize = packageSize;
			Counter = counter;
			Checksum = checksum;
		}

		/// <summary>
		/// CoreVersion
		/// </summary>
		TU8 coreVersion;
		public TU8 CoreVersion
		{
			get { return coreVersion; }
			set { coreVersion = value; }
		}

		/// <summary>
		/// Type
		/// </summary>
		PackageType type;
		public PackageType Type
		{
			get { return type; }
			set { type = value; }
		}

		/// <summary>
		/// ToAddress
		/// </summary>
		TU16 toAddress;
		public TU16 ToAddress
		{
			get { return toAddress; }
			set { toAddress = value; }
		}

		/// <summary>
		/// FromAddress
		/// </summary>
		TU16 fromAddress;
		public TU16 FromAddress
		{
			get { return fromAddress; }
			set { fromAddress = value; }
		}

		/// <summary>
		/// PackageSize
		/// </summary>
		TU16 packageSize;
		public TU16 PackageSize
		{
			get { return packageSize; }
			set { packageSize = value; }
		}

		/// <summary>
		/// Counter
		/// </summary>
		TU16 counter;
		public TU16 Counter
		{
			get { return counter; }
			set { counter = value; }
		}

		/// <summary>
		/// Checksum
		/// </summary>
		TU32 checksum;
		public TU32 Checksum
		{
			get { return checksum; }
			set { checksum = value; }
		}


		public const ushort TypeId = 0x14B3;

		/// <summary>
		/// This is overridden
		/// </summary>
		public override ushort Type_Id
		{
			get { return TypeId; }
		}

		/// <summary>
		/// GetHashCode
		/// </summary>
		public override int GetHashCode()
		{
			// A constant hash keeps equal headers hashing alike despite mutable fields, at the
			// cost of every header sharing one hash bucket.
			return 0;
		}

		/// <summary>
		/// Equals
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Field comparison happens only when obj is exactly an XnpHeader; anything else,
			// including subclasses, goes to the base Equals.
			if (obj.GetType() != typeof(XnpHeader))
			{
				return base.Equals(obj);
			}
			XnpHeader toCompare = (XnpHeader)obj;
			// All seven fields, checksum included, must match for two headers to be equal.
			if (!this.coreVersion.Equals(toCompare.coreVersion))
			{
				return false;
			}
			if (!this.type.Equals(toCompare.type))
			{
				return false;
			}
			if (!this.toAddress.Equals(toCompare.toAddress))
			{
				return false;
			}
			if (!this.fromAddress.Equals(toCompare.fromAddress))
			{
				return false;
			}
			if (!this.packageSize.Equals(toCompare.packageSize))
			{
				return false;
			}
			if (!this.counter.Equals(toCompare.counter))
			{
				return false;
			}
			if (!this.checksum.Equals(toCompare.checksum))
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Equals Comparison
		/// </summary>
		public static bool operator ==(XnpHeader a,
			XnpHeader b)
		{
			// If both are null, return true.
			if ((object)a == null && (object)b == null)
			{
				return true;
			}

			// If one is null, but not both, return false.
			if (((object)a == null) || ((object)b == null))
			{
				return false;
			}

			// Return true if the fields match:
			return a.Equals(b);
		}

		/// <summary>
		/// Not Equals Comparison
		/// </summary>
		public static bool operator !=(XnpHeader a,
			XnpHeader b)
		{
			// Defined through == so both operators treat null the same way.
			return !(a == b);
		}

		/// <summary>
		/// Call this to serialize an object
		/// </summary>
		/// <param name="writer">writer</param>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// TU8
				this.coreVersion.ToBinaryStream(writer);
				// PackageType
				CalrivoSerializeRoot.WriteEnum<PackageType>(this.type, writer);
				// TU16
				this.toAddress.ToBinaryStream(writer);
				// TU16
				this.fromAddress.ToBinaryStream(writer);
				// TU16
				this.packageSize.ToBinaryStream(writer);
				// TU16
				this.counter.ToBinaryStream(writer);
				// TU32
				this.checksum.ToBinaryStream(writer);

			}
			catch (Exception)
			{
				throw;
			}
		}

		/// <summary>
		/// Call to deserialize into the current instance data
		/// </summary>
		/// <param name="reader">reader</param>
		/// <param name="count">the number of bytes to read</param>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// TU8
				Globals.UnPack(reader, out coreVersion);
				// PackageType
				type = (PackageType)CalrivoSerializeRoot.ReadEnum<PackageType>(reader);
				// TU16
				Globals.UnPack(reader, out toAddress);
				// TU16
				Globals.UnPack(reader, out fromAddress);
				// TU16
				Globals.UnPack(reader, out packageSize);
				// TU16
				Globals.UnPack(reader, out counter);
				// TU32
				Globals.UnPack(reader, out checksum);

				// Parsed becomes Complete only after the checksum, the last field, has been read;
				// any failure marks the header Failed and rethrows, leaving already-read fields
				// overwritten.
				this.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
