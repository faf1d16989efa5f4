using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Variables
{
    /// <summary>
    /// Description:TestVariable4
    /// Id:6404
    /// Category:32
    /// </summary>
    [Variable]
    internal class TestVar4 : VariableType
    {
        /// <summary>
        /// This holds the array in its wire type; the Value property converts it to and from a
        /// plain TU32 array on every access.
        /// </summary>
        private TArray<TU32> _value;

        /// <summary>
        /// TestVariable4 Variable Id
        /// </summary>
        public const ushort VariableId = 6404;
		#region Strandard Required Constructors

		/// <summary>
		/// Constructor for TestVar4, populated with all default initial values.
		/// </summary>
		public TestVar4()
		{
            // The default is an empty array rather than null, so Equals and ToBinaryStream can use
            // it at once.
            _value = new TArray<TU32>();
        }

        /// <summary>
        /// Constructor for TestVar4, populated with specified values.
        /// </summary>
        /// <param name="value"></param>
        public TestVar4(TArray<TU32> value)
		{
            _value = value;
        }
		#endregion


        #region Public Properties
        /// <summary>
        /// Value Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TU32[] Value {
			// Each get runs the TArray-to-array conversion, so callers should not assume they
			// receive the stored instance.
			get { return (TU32[])_value; }
            // Assigning an array replaces the whole stored TArray through the conversion operator.
            set { _value = (TArray<TU32>)(value); }
        }


        #endregion


        #region Variable Specific Properties
        /// <summary>
        /// TestVariable4 - Auto Generated Variable Id property
        /// </summary>
        /// <value>ushort</value>
        public override ushort Variable_Id
        {
            get { return VariableId; }
        }
        /// <summary>
        /// TestVariable4 - Auto Generated Category property
        /// </summary>
        /// <value>ushort</value>
        public override ushort Category
        {
            get { return 32; }
        }
        /// <summary>
        /// TestVariable4 - Auto Generated Func_InterfaceId property
        /// </summary>
        /// <value>byte</value>
        public override byte Func_InterfaceId
        {
            get { return 25; }
        }

        #endregion


		#region Static Methods

		/// <summary>
		/// Provides the hashcode for this variable.
		/// </summary>
		/// <returns>int</returns>
		public override int GetHashCode()
		{
            // A constant hash keeps agreement with Equals, which compares the array contents
            // through TArray.Equals.
            return 0;
 		}

        /// <summary>
        /// Compares equality.
        /// </summary>
        /// <param name="obj"></param>
        /// <returns><c>true</c> if objs are equal, <c>false</c> otherwise</returns>
        public override bool Equals(object obj)
        { 
            if (obj == null)
                return false;

            if (this.GetType() != obj.GetType())
                return base.Equals(obj);

            TestVar4 otherObj = (TestVar4)obj;

            // The comparison is delegated to TArray.Equals; _value must be non-null here.
            if (!_value.Equals(otherObj._value))
                return false;

			return true;
		}

        /// <summary>
        /// Equality operator.
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns><c>true</c> if objs a and b are equal, <c>false</c> otherwise</returns>
        public static bool operator ==(TestVar4 a, TestVar4 b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
                return true;
    
            // If a is null but b is not, return false.
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        /// <summary>
        /// Not Equality Operator.
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns><c>true</c> if \objs a and b are not equal, <c>false</c> otherwise</returns>
        public static bool operator !=(TestVar4 a, TestVar4 b)
        {
            return !(a == b);
        }
        #endregion

        #region Serialization
        /// <summary>
        /// TLV Type Length Value Serialization
        /// </summary>
        /// <param name="writer"></param>
        /// <exception cref="System.Exception"></exception>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _value.ToBinaryStream(writer); 
            }
            catch (Exception)
            {
                throw;
            }
 
        }
        #endregion

        #region Deserialization

        /// <summary>
        /// TLV Type Length Value Deserialization
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        /// <exception cref="System.TypeInitializationException"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The count argument is not used; UnPack decides how much to read from the stream.
                // The field is replaced only after UnPack returns, so a failed parse leaves the
                // previous array in place.
                Globals.UnPack(reader, out _value);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed is marked Failed before the rethrow so the caller can see the failure
                // even if the exception is handled further up.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

    }
}
