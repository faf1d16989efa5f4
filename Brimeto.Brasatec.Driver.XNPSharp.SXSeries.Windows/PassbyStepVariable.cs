using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// PassbySteps variable. 
	/// Return the step required to reach the starting point from the current position. In dynamic path scans this fine tunes the precision of the path positions. 
	/// </summary>
	[Variable]
	class PassbyStepVariable : VariableType
	{
		#region Fields
		private TS16 _passbySteps;
		/// <summary>
		/// Identifier this variable is registered under; Variable_Id returns the same number, so a
		/// change here must be made in both places.
		/// </summary>
		public const ushort VariableNumber = 5638;
		#endregion

		#region Constructors
		/// <summary>
		/// Create a default PassbySteps variable.
		/// </summary>
		public PassbyStepVariable() : base()
		{
			// The default is an explicit zero step count.
			_passbySteps = new TS16((short)0);
		}

		/// <summary>
		/// Create a PassbySteps variable from the given values.
		/// </summary>
		/// <param name="passbySteps">The PassbySteps TS16.</param>
		public PassbyStepVariable(TS16 passbySteps) : base()
		{
			_passbySteps = passbySteps;
		}
		#endregion

		#region Properties
		/// <summary>
		/// PassbySteps.
		/// </summary>
		public TS16 PassbySteps
		{
			get { return _passbySteps; }
			set { _passbySteps = value; }
		}

		public override ushort Variable_Id
		{
			get { return VariableNumber; }
		}

		public override ushort Category
		{
			// This variable falls under Profiling2, not the Profiling category used by the other
			// profiling variables.
			get { return (ushort)TMCVariableType.Profiling2; }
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

			if (!(obj.GetType() == typeof(PassbyStepVariable)))
				return base.Equals(obj);

			PassbyStepVariable val = (PassbyStepVariable)obj;
			if (!_passbySteps.Equals(val._passbySteps))
				return false;
			return true;
		}

		public static bool operator ==(PassbyStepVariable a, PassbyStepVariable b)
		{
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;

			return a.Equals(b);
		}

		public static bool operator !=(PassbyStepVariable a, PassbyStepVariable b)
		{
			return !(a == b);
		}

		#endregion

		#region Read/Write Binary Data

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// A single TS16 value is written, so reading and writing use the same one-value
				// layout.
				_passbySteps.ToBinaryStream(writer); 

				return; 
			}
			catch (Exception exception) { throw; }
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Parsed becomes Successful only when the unpack returns normally.
				Globals.UnPack(reader, out _passbySteps);

				Parsed = ParsedStatus.Complete;
				return; 
			}
			catch (Exception exception)
			{
				// Parsed is marked Failed before the exception is rethrown, so the caller sees the
				// error and the failed status together.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		#endregion
	}
}
