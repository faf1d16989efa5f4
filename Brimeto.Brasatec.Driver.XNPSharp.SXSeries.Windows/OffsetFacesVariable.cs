using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// ReflectorOffset variable. 
	/// Returns the offset modification of the current reflector in the current distance units. Zero values indicate no offset. 
	/// </summary>
	[Variable]
	class OffsetFacesVariable : VariableType
	{
		#region Fields
		private TD64 _offsetFace1;
		private TD64 _offsetFace2;
		/// <summary>
		/// Identifier this variable is registered under; Variable_Id returns the same number, so a
		/// change here must be made in both places.
		/// </summary>
		public const ushort VariableNumber = 5639;
		#endregion

		#region Constructors
		/// <summary>
		/// Create a default ReflectorOffset variable.
		/// </summary>
		public OffsetFacesVariable() : base()
		{
			// Both faces default to 0.0, which the class summary describes as "no offset".
			_offsetFace1 = new TD64(0.000000);
			_offsetFace2 = new TD64(0.000000);
		}

		/// <summary>
		/// Create a ReflectorOffset variable from the given values.
		/// </summary>
		/// <param name="offsetFace1">The OffsetFace1 TD64.</param>
		/// <param name="offsetFace2">The OffsetFace2 TD64.</param>
		public OffsetFacesVariable(TD64 offsetFace1, TD64 offsetFace2) : base()
		{
			_offsetFace1 = offsetFace1;
			_offsetFace2 = offsetFace2;
		}
		#endregion

		#region Properties
		/// <summary>
		/// Face 1 offset of the current reflector.
		/// </summary>
		public TD64 FaceOneOffset
		{
			get { return _offsetFace1; }
			set { _offsetFace1 = value; }
		}

		/// <summary>
		/// Face 2 offset of the current reflector.
		/// </summary>
		public TD64 FaceTwoOffset
		{
			get { return _offsetFace2; }
			set { _offsetFace2 = value; }
		}

		public override ushort Variable_Id
		{
			get { return VariableNumber; }
		}

		public override ushort Category
		{
			// Unlike the profiling variables, this one is filed under Miscellaneous.
			get { return (ushort)TMCVariableType.Miscellaneous; }
		}

		public override byte Func_InterfaceId
		{
			get { return (byte)Interfaces.Item3; }
		}
		#endregion

		#region Methods

		/// <summary>
		/// All instances share one hash value, which stays consistent with the value-based Equals.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;

			if (!(obj.GetType() == typeof(OffsetFacesVariable)))
				return base.Equals(obj);

			OffsetFacesVariable val = (OffsetFacesVariable)obj;
			if (!_offsetFace1.Equals(val._offsetFace1))
				return false;
			if (!_offsetFace2.Equals(val._offsetFace2))
				return false;
			return true;
		}

		public static bool operator ==(OffsetFacesVariable a, OffsetFacesVariable b)
		{
			// Two null references are equal; a null compared with a non-null is not.
			if (((object)a == null) || ((object)b == null))
				return (object)a == (object)b;

			return a.Equals(b);
		}

		public static bool operator !=(OffsetFacesVariable a, OffsetFacesVariable b)
		{
			return !(a == b);
		}
		#endregion

		#region Read/Write Binary Data

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Face 1 is written before face 2; any reader must take them in that order.
				_offsetFace1.ToBinaryStream(writer); _offsetFace2.ToBinaryStream(writer); 
			}
			catch (Exception exception) { throw; }
		}
		#endregion
	}
}
