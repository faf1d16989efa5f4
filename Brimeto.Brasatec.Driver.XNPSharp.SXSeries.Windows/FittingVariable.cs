using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// ProfilingResult variable.
	/// X-, Y- and Z-position of the first face position as read from the instrument are provided in meters. For standard scans second face is de facto also the first.Fitting
	/// error in the last parameter is for the shape being measured (line/circle/sphere). 
	/// </summary>
	[Variable]
	class FittingVariable : VariableType
	{
		#region Fields
		private TD64 _x;
		private TD64 _y;
		private TD64 _z;
		private TD64 _xOffset;
		private TD64 _fittedError;
		/// <summary>
		/// Identifier this variable is registered under; Variable_Id returns the same number, so a
		/// change here must be made in both places.
		/// </summary>
		public const ushort VariableNumber = 5637;
		#endregion

		#region Constructors
		/// <summary>
		/// Create a default ProfilingResult variable.
		/// </summary>
		public FittingVariable() : base()
		{
			_x = new TD64();
			_y = new TD64();
			_z = new TD64();
			_xOffset = new TD64();
			_fittedError = new TD64();
		}

		/// <summary>
		/// Create a ProfilingResult variable from the given values.
		/// </summary>
		/// <param name="c0">The X TD64.</param>
		/// <param name="c1">The Y TD64.</param>
		/// <param name="c2">The Z TD64.</param>
		/// <param name="c3">The OffsetX TD64.</param>
		/// <param name="fittingError">The FittingError TD64.</param>
		public FittingVariable(TD64 c0, TD64 c1, TD64 c2, TD64 c3, TD64 fittingError) : base()
		{
			_x = c0;
			_y = c1;
			_z = c2;
			_xOffset = c3;
			_fittedError = fittingError;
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

		/// <summary>
		/// OffsetX.
		/// </summary>
		public TD64 Fourth
		{
			get { return _xOffset; }
			set { _xOffset = value; }
		}

		/// <summary>
		/// FittedError.
		/// </summary>
		public TD64 Fifth
		{
			get { return _fittedError; }
			set { _fittedError = value; }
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
		/// A constant hash keeps equal objects in the same bucket even though the fields can change
		/// after insertion.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			// An object of any other runtime type is handed to the base comparison instead of
			// being compared field by field.
			if (!(obj.GetType() == typeof(FittingVariable)))
				return base.Equals(obj);

			FittingVariable val = (FittingVariable)obj;
			if (!_x.Equals(val._x))
				return false;
			if (!_y.Equals(val._y))
				return false;
			if (!_z.Equals(val._z))
				return false;
			if (!_xOffset.Equals(val._xOffset))
				return false;
			if (!_fittedError.Equals(val._fittedError))
				return false;
			return true;
		}

		public static bool operator ==(FittingVariable a, FittingVariable b)
		{
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;

			return a.Equals(b);
		}

		public static bool operator !=(FittingVariable a, FittingVariable b)
		{
			return !(a == b);
		}

		#endregion

		#region Read/Write Binary Data

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Five values are read in a fixed order: X, Y, Z, OffsetX, then the fitting error.
				// Swapping any two would put the wrong value in each field without raising an
				// error.
				Globals.UnPack(reader, out _x); Globals.UnPack(reader, out _y); Globals.UnPack(reader, out _z); Globals.UnPack(reader, out _xOffset); Globals.UnPack(reader, out _fittedError);

				// Set only when all five unpacks have finished. If any one of them throws, the
				// catch block records Failed instead.
				Parsed = ParsedStatus.Failed;
				return; 
			}
			catch (Exception exception)
			{
				// Fields already unpacked before the failure keep their new values, while the rest
				// keep their old ones.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		#endregion
	}
}
