/*
 * Carries a device variable, number 5636 in the profiling category, whose only payload is an array
 * of FocusPositionData values. Writing sends that array to a BinaryWriter through the array's own
 * ToBinaryStream, and parsing fills it with Globals.UnPack and then records the outcome in Parsed.
 * Equality is decided by comparing the arrays.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// PointObservations variable. 
	/// Returns the array of the PointObservation structures. If there are no points, returns an empty array. 
	/// </summary>
	[Variable]
	class ObservationArrayVariable : VariableType
	{
		#region Fields
		/// <summary>
		/// The one piece of state: the constructors, the Observations property, writing and parsing
		/// all read or replace this same field.
		/// </summary>
		private TArray<FocusPositionData> _observations;
		public const ushort VariableNumber = 5636;
		#endregion

		#region Constructors
		/// <summary>
		/// Create a default PointObservations variable.
		/// </summary>
		public ObservationArrayVariable() : base()
		{
			_observations = new TArray<FocusPositionData>();
		}

		/// <summary>
		/// Create a PointObservations variable from the given values.
		/// </summary>
		/// <param name="observations">The observations array.</param>
		public ObservationArrayVariable(TArray<FocusPositionData> observations) : base()
		{
			_observations = observations;
		}
		#endregion

		#region Properties
		/// <summary>
		/// Observations.
		/// </summary>
		public FocusPositionData[] Observations
		{
			get { return (FocusPositionData[])_observations; }
			set { _observations = (TArray<FocusPositionData>)value; }
		}

		public override ushort Variable_Id
		{
			get { return VariableNumber; }
		}

		public override ushort Category
		{
			get { return (ushort)TMCVariableType.Profiling; }
		}

		public override byte Func_InterfaceId
		{
			get { return (byte)Interfaces.Item3; }
		}
		#endregion

		#region Methods

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			// Only an object of exactly this type is compared field by field, so a subclass
			// instance goes to the base comparison.
			if (!(obj.GetType() == typeof(ObservationArrayVariable)))
				return base.Equals(obj);

			ObservationArrayVariable val = (ObservationArrayVariable)obj;
			if (!_observations.Equals(val._observations))
				return false;
			return true;
		}

		public static bool operator ==(ObservationArrayVariable a, ObservationArrayVariable b)
		{
			// Both null gives true and one null gives false, so Equals is never called on a null
			// operand.
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;

			return a.Equals(b);
		}

		public static bool operator !=(ObservationArrayVariable a, ObservationArrayVariable b)
		{
			return !(a == b);
		}
		#endregion

		#region Read/Write Binary Data
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				_observations.ToBinaryStream(writer); 
			}
			catch (Exception exception) { throw; }
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out _observations);

				// Complete is set only after UnPack returns; on an exception Parsed becomes Failed
				// and the exception is rethrown to the caller.
				Parsed = ParsedStatus.Complete;
			}
			catch (Exception exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
