/*
 * Wraps a single position pair as device variable 6962, stored in _focalLength and exposed through
 * the PrincipalDistance property. It writes that pair to a binary stream and reads it back,
 * recording in Parsed whether the read succeeded, and it compares instances by the pair alone.
 */
#pragma warning disable 1591
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace DeviceMessages
{
	[Variable]
	internal class PrincipalDistanceVariable2 : VariableType
	{
		private PositionPair _focalLength;

		public const ushort PrincipalDistanceId = 6962;

		/// <summary>
		/// Starts with a new default pair, so the instance can be written or compared at once.
		/// </summary>
		public PrincipalDistanceVariable2()
		{
			_focalLength = new PositionPair();
		}

		public PrincipalDistanceVariable2(PositionPair principalDistance)
		{
			_focalLength = principalDistance;
		}

		public PositionPair PrincipalDistance
		{
			get { return _focalLength; }
			set { _focalLength = value; }
		}

		public override UInt16 Variable_Id
		{
			get { return PrincipalDistanceId; }
		}

		public override UInt16 Category
		{
			get { return 1; }
		}

		public override byte Func_InterfaceId
		{
			get { return 27; }
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// A different runtime type falls back to the base comparison.
			if (obj.GetType() != typeof(PrincipalDistanceVariable2))
			{
				return base.Equals(obj);
			}

			PrincipalDistanceVariable2 aCObj = (PrincipalDistanceVariable2)obj;
			if (!(this._focalLength.Equals(aCObj._focalLength)))
				return false;
			return true;
		}

		public static bool operator == (PrincipalDistanceVariable2 a, PrincipalDistanceVariable2 b)
		{
			// A null left side equals only another null.
			if ((object)a == null && (object)b == null)
				return true;
			if ((object)a == null)
				return false;
			return a.Equals(b);
		}

		public static bool operator !=(PrincipalDistanceVariable2 a, PrincipalDistanceVariable2 b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_focalLength.ToBinaryStream(writer);

			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// On success the field is replaced and Parsed becomes Complete; on an exception
				// Parsed becomes Failed and the error is rethrown.
				reader.UnPack(out _focalLength);
				Parsed = ParsedStatus.Complete;

			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
#pragma warning restore 1591
