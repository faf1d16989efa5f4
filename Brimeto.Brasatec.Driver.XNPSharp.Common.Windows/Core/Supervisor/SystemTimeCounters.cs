/*
 * Carries two TU32 counter values, system uptime and uptime at the last service, as a VariableType
 * keyed by identifier 0xfef9. ToBinaryStream writes them in declaration order, and Equals and ==
 * compare them by value.
 */
namespace Brimeto.Core.Supervisor
{
	using System;
	using System.Xml.Serialization;
	using System.IO;

	using Brimeto.Types;
	using Brimeto.Types.Devices;

	[Variable]
	class SystemTimeCounters : VariableType
	{
		#region members

		#region private members

		private TU32 m_SystemUptime;
		private TU32 m_LastServiceUptime;

		#endregion // private members

		#region public members

		public const UInt16 VariableId = (UInt16)0xfef9;

		#endregion // public members

		#endregion // members
		#region constructors

		public SystemTimeCounters()
		{
			// Default values give Equals and ToBinaryStream a non-null field to call on.
			m_SystemUptime = new TU32();
			m_LastServiceUptime = new TU32();
		}

		public SystemTimeCounters(TU32 systemUptime,
									TU32 lastServiceUptime)
		{
			m_SystemUptime = systemUptime;
			m_LastServiceUptime = lastServiceUptime;
		}

		#endregion

		#region properties

		public TU32 SystemUptime
		{
			get { return m_SystemUptime; }
			set { m_SystemUptime = value; }
		}

		public TU32 LastServiceUptime
		{
			get { return m_LastServiceUptime; }
			set { m_LastServiceUptime = value; }
		}

		#endregion // properties

		#region implemented abstract members of VariableType

		public override UInt16 Variable_Id
		{
			// This literal equals the VariableId constant; update both together.
			get { return 0xfef9; }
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
			// Every instance has the same hash, so hashed collections rely on Equals.
			return 0;
		}

		public override bool Equals(object obj)
		{
			if(obj == null) return false;

			// Any runtime type other than exactly SystemTimeCounters goes to the base comparison.
			if(obj.GetType() != typeof(SystemTimeCounters)) return base.Equals(obj);

			SystemTimeCounters other = (SystemTimeCounters)obj;

			if(!m_SystemUptime.Equals(other.m_SystemUptime)) return false;
			if(!m_LastServiceUptime.Equals(other.m_LastServiceUptime)) return false;

			return true;
		}

		public static bool operator ==(SystemTimeCounters a, SystemTimeCounters b)
		{
			// If both are null, or both are same instance, return true.
			if(ReferenceEquals(a, b)) return true;

			// If one is null, but not both, return false.
			if(((object)a == null) || ((object)b == null)) return false;

			// Both are non-null at this point; casting to object above avoids recursing into this
			// operator.
			return a.Equals(b);
		}

		public static bool operator !=(SystemTimeCounters a, SystemTimeCounters b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// System uptime is written before last-service uptime, so any reader must take
				// them in that order.
				m_SystemUptime.ToBinaryStream(writer);
				m_LastServiceUptime.ToBinaryStream(writer);
			}
			catch(Exception)
			{
				// Rethrows as is, leaving the exception and its stack trace for the caller.
				throw;
			}
		}
		#endregion // implemented abstract members of VariableType
	}
}
