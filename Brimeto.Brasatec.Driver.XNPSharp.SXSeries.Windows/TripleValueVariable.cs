using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// ReflectorPosition variable. 
	/// X and Y are in the distance units, and Z in really the plane specifier.If reflector has not been measured, returns (0,
	/// 0, 1) in the current distance units. 
	/// </summary>
	[Variable]
	class TripleValueVariable : VariableType
	{
		#region Fields
		private TD64 _x;
		private TD64 _y;
		private TD64 _z;
		/// <summary>
		/// Identifier this variable is registered under; Variable_Id returns the same number, so a
		/// change here must be made in both places.
		/// </summary>
		public const ushort VariableNumber = 5635;
		#endregion

		#region Constructors
		/// <summary>
		/// Create a default ReflectorPosition variable.
		/// </summary>
		public TripleValueVariable() : base()
		{
			_x = new TD64();
			_y = new TD64();
			_z = new TD64();
		}

		/// <summary>
		/// Create a ReflectorPosition variable from the given values.
		/// </summary>
		/// <param name="c0">The X TD64.</param>
		/// <param name="c1">The Y TD64.</param>
		/// <param name="c2">The Z TD64.</param>
		public TripleValueVariable(TD64 c0, TD64 c1, TD64 c2) : base()
		{
			_x = c0;
			_y = c1;
			_z = c2;
		}
		#endregion

		#region Properties
		/// <summary>
		/// X.
		/// </summary>
		public TD64 First
		{
			get { return _x; }
			set { _x = value; }
		}

		/// <summary>
		/// Y.
		/// </summary>
		public TD64 Second
		{
			get { return _y; }
			set { _y = value; }
		}

		/// <summary>
		/// Z.
		/// </summary>
		public TD64 Third
		{
			get { return _z; }
			set { _z = value; }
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

		/// <summary>
		/// Every instance hashes to the same bucket, so hash-based lookups stay correct whatever
		/// the fields hold, because Equals compares by value.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			// An object of any other runtime type, even a subclass, is handed to the base
			// comparison instead of being compared field by field.
			if (!(obj.GetType() == typeof(TripleValueVariable)))
				return base.Equals(obj);

			TripleValueVariable val = (TripleValueVariable)obj;
			if (!_x.Equals(val._x))
				return false;
			if (!_y.Equals(val._y))
				return false;
			if (!_z.Equals(val._z))
				return false;
			return true;
		}

		public static bool operator ==(TripleValueVariable a, TripleValueVariable b)
		{
			// Two null references are equal; a null compared with a non-null is not, and Equals is
			// never called on null.
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;

			return a.Equals(b);
		}

		public static bool operator !=(TripleValueVariable a, TripleValueVariable b)
		{
			return !(a == b);
		}

		#endregion

		#region Read/Write Binary Data

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Wire order is X, Y, Z with no count or header, so a reader must take the three
				// values in this same order.
				_x.ToBinaryStream(writer); _y.ToBinaryStream(writer); _z.ToBinaryStream(writer);

				return; 
			}
			catch (Exception exception) { throw; }
		}

		#endregion
	}
}
