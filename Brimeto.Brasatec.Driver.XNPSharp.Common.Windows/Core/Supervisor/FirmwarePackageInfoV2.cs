/*
 * Holds a record of a firmware package load as a VariableType keyed by identifier 0xfef7: the
 * version and build before and after, the start and completion times, a validity flag and a text
 * comment. ToBinaryStream writes the eight fields in a fixed order and ParseBinaryStream reads
 * them back in that same order, so the two lists must change together. Equals compares the fields
 * one by one, and the == operator handles null and same-instance cases before deferring to Equals.
 */
namespace Brimeto.Core.Supervisor
{
	using System;
	using System.Xml.Serialization;
	using System.IO;

	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using Brimeto.Core.CommonTypes;

	[Variable]
	class FirmwarePackageInfoV2 : VariableType
	{
		#region members

		#region private members

		/// <summary>
		/// Fields are listed in the order they are serialized and parsed; keep this order aligned
		/// with ToBinaryStream and ParseBinaryStream.
		/// </summary>
		private PackageVersion m_PreviousVersion;
		private VersionNumber m_PreviousBuild;
		private PackageVersion m_CurrentVersion;
		private VersionNumber m_CurrentBuild;
		private TSyncTime m_LoadCompleted;
		private TSyncTime m_LoadStarted;
		private TBool m_Valid;
		private TStringA m_Comment;

		#endregion // private members

		#region public members

		public const UInt16 VariableId = (UInt16)0xfef7;

		#endregion // public members

		#endregion // members
		#region constructors

		/// <summary>
		/// Gives every field a fresh default value so that serialization and Equals have objects to
		/// call into.
		/// </summary>
		public FirmwarePackageInfoV2()
		{
			m_PreviousVersion = new PackageVersion();
			m_PreviousBuild = new VersionNumber();
			m_CurrentVersion = new PackageVersion();
			m_CurrentBuild = new VersionNumber();
			m_LoadCompleted = new TSyncTime();
			m_LoadStarted = new TSyncTime();
			m_Valid = new TBool();
			m_Comment = new TStringA();
		}

		/// <summary>
		/// Stores the passed references as given, with no null checks.
		/// </summary>
		public FirmwarePackageInfoV2(PackageVersion previousVersion,
									VersionNumber previousBuild,
									PackageVersion currentVersion,
									VersionNumber currentBuild,
									TSyncTime loadCompleted,
									TSyncTime loadStarted,
									TBool valid,
									TStringA comment)
		{
			m_PreviousVersion = previousVersion;
			m_PreviousBuild = previousBuild;
			m_CurrentVersion = currentVersion;
			m_CurrentBuild = currentBuild;
			m_LoadCompleted = loadCompleted;
			m_LoadStarted = loadStarted;
			m_Valid = valid;
			m_Comment = comment;
		}

		#endregion

		#region properties

		public PackageVersion PreviousVersion
		{
			get { return m_PreviousVersion; }
			set { m_PreviousVersion = value; }
		}

		public VersionNumber PreviousBuild
		{
			get { return m_PreviousBuild; }
			set { m_PreviousBuild = value; }
		}

		public PackageVersion CurrentVersion
		{
			get { return m_CurrentVersion; }
			set { m_CurrentVersion = value; }
		}

		public VersionNumber CurrentBuild
		{
			get { return m_CurrentBuild; }
			set { m_CurrentBuild = value; }
		}

		public TSyncTime LoadCompleted
		{
			get { return m_LoadCompleted; }
			set { m_LoadCompleted = value; }
		}

		public TSyncTime LoadStarted
		{
			get { return m_LoadStarted; }
			set { m_LoadStarted = value; }
		}

		public TBool Valid
		{
			get { return m_Valid; }
			set { m_Valid = value; }
		}

		public TStringA Comment
		{
			get { return m_Comment; }
			set { m_Comment = value; }
		}

		#endregion // properties

		#region implemented abstract members of VariableType

		public override UInt16 Variable_Id
		{
			// Returns the same value as the VariableId constant, but as a literal; change both
			// together.
			get { return 0xfef7; }
		}

		public override UInt16 Category
		{
			get { return 2; }
		}

		public override byte Func_InterfaceId
		{
			get { return 0xff; }
		}

		/// <summary>
		/// Every instance returns the same hash, so hash-based collections put them all in one
		/// bucket and rely on Equals to tell them apart.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if(obj == null) return false;

			// Objects of any other runtime type, including subclasses, are compared by the base
			// class rather than field by field.
			if(obj.GetType() != typeof(FirmwarePackageInfoV2)) return base.Equals(obj);

			FirmwarePackageInfoV2 other = (FirmwarePackageInfoV2)obj;

			// Each field is compared with its own Equals, and the first mismatch returns false.
			if(!m_PreviousVersion.Equals(other.m_PreviousVersion)) return false;
			if(!m_PreviousBuild.Equals(other.m_PreviousBuild)) return false;
			if(!m_CurrentVersion.Equals(other.m_CurrentVersion)) return false;
			if(!m_CurrentBuild.Equals(other.m_CurrentBuild)) return false;
			if(!m_LoadCompleted.Equals(other.m_LoadCompleted)) return false;
			if(!m_LoadStarted.Equals(other.m_LoadStarted)) return false;
			if(!m_Valid.Equals(other.m_Valid)) return false;
			if(!m_Comment.Equals(other.m_Comment)) return false;

			return true;
		}

		public static bool operator ==(FirmwarePackageInfoV2 a, FirmwarePackageInfoV2 b)
		{
			// If both are null, or both are same instance, return true.
			if(ReferenceEquals(a, b)) return true;

			// If one is null, but not both, return false.
			if(((object)a == null) || ((object)b == null)) return false;

			// Both are non-null here; the object casts above keep the null test from calling this
			// operator recursively.
			return a.Equals(b);
		}

		public static bool operator !=(FirmwarePackageInfoV2 a, FirmwarePackageInfoV2 b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			// Fields are written back to back with no length or count prefix added here, so a
			// reader must consume them in exactly this order.
			try
			{
				m_PreviousVersion.ToBinaryStream(writer);
				m_PreviousBuild.ToBinaryStream(writer);
				m_CurrentVersion.ToBinaryStream(writer);
				m_CurrentBuild.ToBinaryStream(writer);
				m_LoadCompleted.ToBinaryStream(writer);
				m_LoadStarted.ToBinaryStream(writer);
				m_Valid.ToBinaryStream(writer);
				m_Comment.ToBinaryStream(writer);
			}
			catch(Exception)
			{
				// Rethrows unchanged, so the original stack trace reaches the caller.
				throw;
			}
		}

		/// <summary>
		/// The count argument is not read; how far each field reads into the stream is left to
		/// Globals.UnPack.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<PackageVersion>(reader, out m_PreviousVersion);
				Globals.UnPack<VersionNumber>(reader, out m_PreviousBuild);
				Globals.UnPack<PackageVersion>(reader, out m_CurrentVersion);
				Globals.UnPack<VersionNumber>(reader, out m_CurrentBuild);
				Globals.UnPack<TSyncTime>(reader, out m_LoadCompleted);
				Globals.UnPack<TSyncTime>(reader, out m_LoadStarted);
				Globals.UnPack<TBool>(reader, out m_Valid);
				Globals.UnPack<TStringA>(reader, out m_Comment);
				// Parsed becomes Complete only after all eight fields have unpacked.
				Parsed = ParsedStatus.Complete;
			}
			catch(Exception)
			{
				// On failure, fields unpacked before the error keep their new values, Parsed
				// records Failed, and the exception still propagates.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion // implemented abstract members of VariableType
	}
}
