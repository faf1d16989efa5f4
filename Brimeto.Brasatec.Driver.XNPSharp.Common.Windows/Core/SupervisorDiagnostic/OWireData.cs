using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.SupervisorDiagnostic
{
    /// <summary>
    /// Description:One-Wire Address and Data
    /// </summary>
    [Data]
    internal class OWireData : DeviceValueType
    {
        #region Private Member Variables
        private TU64 address;
        private TBlob data;

        #endregion

        /// <summary>
        /// OWireData Type Id
        /// </summary>
        public const ushort TypeId = 65026;

        #region Public Constructors


        /// <summary>
        ///  Constructor for OWireData, populated with all default initial values.
        /// </summary>
        public OWireData()
		{
            // The defaults are non-null because Equals and ToBinaryStream dereference both fields.
            Address = new TU64();
            Data = new TBlob();
        }


        /// <summary>
        ///  Constructor for OWireData, populated with specified values.
        /// </summary>
        /// <param name="address"></param>
        /// <param name="data"></param>
        public OWireData(TU64 address, TBlob data)
		{
            Address = address;
            Data = data;
        }
		#endregion
		#region Public Properties

        /// <summary>
        /// Address Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TU64 Address {
			get{ return address;}
            set{ address = value;}
        }

        /// <summary>
        /// Data Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TBlob Data {
			get{ return data;}
            set{ data = value;}
        }
        #endregion
        #region Type Specific Properties
        /// <summary>
        /// OWireData - Auto Generated Type_Id property
        /// </summary>
        /// <value>ushort</value>
        public override ushort Type_Id
        {
            // This matches the TypeId constant and has to stay in step with it.
            get { return 65026; }
        }

        #endregion


		#region Static Methods

		/// <summary>
		/// Provides the hashcode for this variable.
		/// </summary>
		/// <returns>int</returns>
		public override int GetHashCode()
		{
            // A constant hash stays consistent with the field-based Equals, at the cost of every
            // instance landing in the same bucket.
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

            OWireData otherObj = (OWireData)obj;

            // Address is compared before data; both fields must be non-null.
            if (!address.Equals(otherObj.address))
                return false;
            if (!data.Equals(otherObj.data))
                return false;

			return true;
		}

        /// <summary>
        /// Equality operator.
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns><c>true</c> if objs a and b are equal, <c>false</c> otherwise</returns>
        public static bool operator ==(OWireData a, OWireData b)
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
        /// <returns><c>true</c> if objs a and b are not equal, <c>false</c> otherwise</returns>
        public static bool operator !=(OWireData a, OWireData b)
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

                // The address is written before the data, and this order defines the record
                // layout.
                address.ToBinaryStream(writer);
                data.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
 
        }
        #endregion

    }
}
