using System;

using Brimeto.Types.Devices;
using Brimeto.Types;

namespace Brimeto.Core.XnpProtocol
{
	/// <summary>
	/// Tcp Header
	/// </summary>
	[global::Brimeto.Types.Data]
	internal class TcpHeader : DeviceValueType
	{
		/// <summary>
		/// Constructor
		/// </summary>
		public TcpHeader()
			: base()
		{
			// The default header carries the two fixed key bytes 0x4D and 0x53 with type and
			// version zero.
			M_CKeyA = new TU8(0x4D);
			M_CKeyB = new TU8(0x53);
			M_CType = new TU8(0x0);
			M_CVersion = new TU8(0x0);
		}

		/// <summary>
		/// The constructor
		/// </summary>
		public TcpHeader(TU8 m_CKeyA,
			TU8 m_CKeyB,
			TU8 m_CType,
			TU8 m_CVersion)
			: base()
		{
			// The given values are stored as passed, with no check against the fixed key bytes.
			M_CKeyA = m_CKeyA;
			M_CKeyB = m_CKeyB;
			M_CType = m_CType;
			M_CVersion = m_CVersion;
		}

		/// <summary>
		/// M_CKeyA
		/// </summary>
		TU8 m_CKeyA;
		public TU8 M_CKeyA
		{
			get { return m_CKeyA; }
			set { m_CKeyA = value; }
		}

		/// <summary>
		/// M_CKeyB
		/// </summary>
		TU8 m_CKeyB;
		public TU8 M_CKeyB
		{
			get { return m_CKeyB; }
			set { m_CKeyB = value; }
		}

		/// <summary>
		/// M_CType
		/// </summary>
		TU8 m_CType;
		public TU8 M_CType
		{
			get { return m_CType; }
			set { m_CType = value; }
		}

		/// <summary>
		/// M_CVersion
		/// </summary>
		TU8 m_CVersion;
		public TU8 M_CVersion
		{
			get { return m_CVersion; }
			set { m_CVersion = value; }
		}


		/// <summary>
		/// Identifier returned by Type_Id for this header type.
		/// </summary>
		public const ushort TypeId = 0x7534;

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
			// Every instance hashes to the same value, so hashing stays consistent with the
			// field-based Equals even though the fields are mutable; hashed collections see every
			// header collide.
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
			// Only an exact TcpHeader is compared field by field; a subclass or other type falls
			// back to the base comparison.
			if (obj.GetType() != typeof(TcpHeader))
			{
				return base.Equals(obj);
			}
			TcpHeader toCompare = (TcpHeader)obj;
			if (!this.m_CKeyA.Equals(toCompare.m_CKeyA))
			{
				return false;
			}
			if (!this.m_CKeyB.Equals(toCompare.m_CKeyB))
			{
				return false;
			}
			if (!this.m_CType.Equals(toCompare.m_CType))
			{
				return false;
			}
			if (!this.m_CVersion.Equals(toCompare.m_CVersion))
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Equals Comparison
		/// </summary>
		public static bool operator ==(TcpHeader a,
			TcpHeader b)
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
		public static bool operator !=(TcpHeader a,
			TcpHeader b)
		{
			// Defined through == so that null handling stays identical for both operators.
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
				this.M_CKeyA.ToBinaryStream(writer);
				// TU8
				this.M_CKeyB.ToBinaryStream(writer);
				// TU8
				this.M_CType.ToBinaryStream(writer);
				// TU8
				this.M_CVersion.ToBinaryStream(writer);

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
				Globals.UnPack(reader, out m_CKeyA);
				// TU8
				Globals.UnPack(reader, out m_CKeyB);
				// TU8
				Globals.UnPack(reader, out m_CType);
				// TU8
				Globals.UnPack(reader, out m_CVersion);

				// Parsed is set to Complete only after all four fields have been read; a read that
				// throws partway leaves earlier fields overwritten and marks the header Failed.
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
