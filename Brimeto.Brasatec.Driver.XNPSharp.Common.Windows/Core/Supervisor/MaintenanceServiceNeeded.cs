/*
 * Wraps a single flag saying whether maintenance service is needed, as a VariableType keyed by
 * identifier 0xfefa. The one field is serialized and parsed, and it is compared by value in Equals
 * and in the == operator.
 */
namespace Brimeto.Core.Supervisor
{
	using System;
	using System.Xml.Serialization;
	using System.IO;

	using Brimeto.Types;
	using Brimeto.Types.Devices;

	[Variable]
	class MaintenanceServiceNeeded : VariableType
	{
		#region members

		#region private members

		private TBool m_ServiceNeeded;

		#endregion // private members

		#region public members

		public const UInt16 VariableId = (UInt16)0xfefa;

		#endregion // public members

		#endregion // members
		#region constructors

		public MaintenanceServiceNeeded()
		{
			// The default instance starts with a fresh TBool so Equals and ToBinaryStream have a
			// value to call into.
			m_ServiceNeeded = new TBool();
		}

		public MaintenanceServiceNeeded(TBool serviceNeeded)
		{
			m_ServiceNeeded = serviceNeeded;
		}

		#endregion

		#region properties

		public TBool ServiceNeeded
		{
			get { return m_ServiceNeeded; }
			set { m_ServiceNeeded = value; }
		}

		#endregion // properties

		#region implemented abstract members of VariableType

		public override UInt16 Variable_Id
		{
			// This literal matches the VariableId constant; keep the two equal.
			get { return 0xfefa; }
		}

		public override UInt16 Category
		{
			get { return 4; }
		}

		public override byte Func_InterfaceId
		{
			get { return 0xff; }
		}

		public override int GetHashCode()
		{
			// Every instance has the same hash, so hashed collections fall back on Equals.
			return 0;
		}

		public override bool Equals(object obj)
		{
			if(obj == null) return false;

			// Other runtime types, subclasses included, go to the base comparison.
			if(obj.GetType() != typeof(MaintenanceServiceNeeded)) return base.Equals(obj);

			MaintenanceServiceNeeded other = (MaintenanceServiceNeeded)obj;

			if(!m_ServiceNeeded.Equals(other.m_ServiceNeeded)) return false;

			return true;
		}

		public static bool operator ==(MaintenanceServiceNeeded a, MaintenanceServiceNeeded b)
		{
			// If both are null, or both are same instance, return true.
			if(ReferenceEquals(a, b)) return true;

			// If one is null, but not both, return false.
			if(((object)a == null) || ((object)b == null)) return false;

			// Both are non-null here; the object casts above keep the null check from re-entering
			// this operator.
			return a.Equals(b);
		}

		public static bool operator !=(MaintenanceServiceNeeded a, MaintenanceServiceNeeded b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				m_ServiceNeeded.ToBinaryStream(writer);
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
				// The count argument is not read; how much of the stream the flag takes is left to
				// Globals.UnPack, and Parsed turns Complete only if that call succeeds.
				Globals.UnPack<TBool>(reader, out m_ServiceNeeded);
				Parsed = ParsedStatus.Complete;
			}
			catch(Exception)
			{
				// Records the failure before rethrowing, so callers can still find Parsed set to
				// Failed.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion // implemented abstract members of VariableType
	}
}
