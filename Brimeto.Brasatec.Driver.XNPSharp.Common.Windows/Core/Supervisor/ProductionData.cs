/*
 * Describes an instrument's production number and whether it is a prototype, as a VariableType
 * keyed by identifier 0xfef8. ToBinaryStream writes the number and then the flag, and
 * ParseBinaryStream reads them in that order, setting Parsed to Complete or Failed. Equals
 * compares both fields by value, and == adds the null and same-instance handling.
 */
namespace Brimeto.Core.Supervisor
{
	using System;
	using System.Xml.Serialization;
	using System.IO;

	using Brimeto.Types;
	using Brimeto.Types.Devices;

	[Variable]
	class ProductionData : VariableType
	{
		#region members

		#region private members

		private TStringA m_ProductionNumber;
		private TBool m_PrototypeInstrument;

		#endregion // private members

		#region public members

		public const UInt16 VariableId = (UInt16)0xfef8;

		#endregion // public members

		#endregion // members
		#region constructors

		public ProductionData()
		{
			m_ProductionNumber = new TStringA();
			m_PrototypeInstrument = new TBool();
		}

		/// <summary>
		/// Keeps the given references as passed, with no null checks.
		/// </summary>
		public ProductionData(TStringA productionNumber,
									TBool prototypeInstrument)
		{
			m_ProductionNumber = productionNumber;
			m_PrototypeInstrument = prototypeInstrument;
		}

		#endregion

		#region properties

		public TStringA ProductionNumber
		{
			get { return m_ProductionNumber; }
			set { m_ProductionNumber = value; }
		}

		public TBool PrototypeInstrument
		{
			get { return m_PrototypeInstrument; }
			set { m_PrototypeInstrument = value; }
		}

		#endregion // properties

		#region implemented abstract members of VariableType

		public override UInt16 Variable_Id
		{
			// This literal duplicates the VariableId constant; the two must stay equal.
			get { return 0xfef8; }
		}

		public override UInt16 Category
		{
			get { return 2; }
		}

		public override byte Func_InterfaceId
		{
			get { return 0xff; }
		}

		public override int GetHashCode()
		{
			// All instances share one hash code, so dictionaries and sets depend on Equals alone.
			return 0;
		}

		public override bool Equals(object obj)
		{
			if(obj == null) return false;

			// Subclasses and unrelated types are handed to the base comparison.
			if(obj.GetType() != typeof(ProductionData)) return base.Equals(obj);

			ProductionData other = (ProductionData)obj;

			// Fields are compared in declaration order, and the first mismatch returns false.
			if(!m_ProductionNumber.Equals(other.m_ProductionNumber)) return false;
			if(!m_PrototypeInstrument.Equals(other.m_PrototypeInstrument)) return false;

			return true;
		}

		public static bool operator ==(ProductionData a, ProductionData b)
		{
			// If both are null, or both are same instance, return true.
			if(ReferenceEquals(a, b)) return true;

			// If one is null, but not both, return false.
			if(((object)a == null) || ((object)b == null)) return false;

			return a.Equals(b);
		}

		public static bool operator !=(ProductionData a, ProductionData b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The order here defines the byte layout: production number first, then the
				// prototype flag.
				m_ProductionNumber.ToBinaryStream(writer);
				m_PrototypeInstrument.ToBinaryStream(writer);
			}
			catch(Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Reads in the same order that ToBinaryStream writes; count is not used.
				Globals.UnPack<TStringA>(reader, out m_ProductionNumber);
				Globals.UnPack<TBool>(reader, out m_PrototypeInstrument);
				Parsed = ParsedStatus.Complete;
			}
			catch(Exception)
			{
				// If the second read fails, the first field may already be replaced; Parsed marks
				// the failure and the exception propagates.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion // implemented abstract members of VariableType
	}
}
