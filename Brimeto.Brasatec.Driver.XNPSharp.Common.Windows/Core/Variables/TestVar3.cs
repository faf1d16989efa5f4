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
    /// Description:TestVariable3
    /// Id:6403
    /// Category:32
    /// </summary>
    [Variable]
    internal class TestVar3 : VariableType
    {
        /// <summary>
        /// TestVariable3 Variable Id
        /// </summary>
        public const ushort VariableId = 6403;
		#region Strandard Required Constructors

		/// <summary>
		/// Constructor for TestVar3, populated with all default initial values.
		/// </summary>
		public TestVar3()
		{
            // Every field gets a non-null instance here so that Equals and ToBinaryStream, which
            // dereference each field without a null check, work on a default-built object.
            ValU8 = new TU8(8);
            ValU16 = new TU16(16);
            ValU32 = new TU32(32);
            ValS8 = new TS8();
            ValS16 = new TS16(6);
            ValS32 = new TS32(2);
            ValD32 = new TD32(3232);
            ValD64 = new TD64(6464);
            ValBlob = new TBlob();
            ValBool = new TBool(true);
            ValString = new TStringA("NaN");
            ValSyncTime = new TSyncTime();
        }

        /// <summary>
        /// Constructor for TestVar3, populated with specified values.
        /// </summary>
        /// <param name="valU8"></param>
        /// <param name="valU16"></param>
        /// <param name="valU32"></param>
        /// <param name="valS8"></param>
        /// <param name="valS16"></param>
        /// <param name="valS32"></param>
        /// <param name="valD32"></param>
        /// <param name="valD64"></param>
        /// <param name="valBlob"></param>
        /// <param name="valBool"></param>
        /// <param name="valString"></param>
        /// <param name="valSyncTime"></param>
        public TestVar3(TU8 valU8, TU16 valU16, TU32 valU32, TS8 valS8, TS16 valS16, TS32 valS32, TD32 valD32, TD64 valD64, TBlob valBlob, TBool valBool, TStringA valString, TSyncTime valSyncTime)
		{
            // The values are stored as given, with no null check; a null argument makes Equals and
            // ToBinaryStream throw NullReferenceException later.
            ValU8 = valU8;
            ValU16 = valU16;
            ValU32 = valU32;
            ValS8 = valS8;
            ValS16 = valS16;
            ValS32 = valS32;
            ValD32 = valD32;
            ValD64 = valD64;
            ValBlob = valBlob;
            ValBool = valBool;
            ValString = valString;
            ValSyncTime = valSyncTime;
        }
		#endregion


        #region Public Properties
        /// <summary>
        /// ValU8 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TU8 ValU8 { get; set; }

        /// <summary>
        /// ValU16 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TU16 ValU16 { get; set; }

        /// <summary>
        /// ValU32 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TU32 ValU32 { get; set; }

        /// <summary>
        /// ValS8 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TS8 ValS8 { get; set; }

        /// <summary>
        /// ValS16 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TS16 ValS16 { get; set; }

        /// <summary>
        /// ValS32 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TS32 ValS32 { get; set; }

        /// <summary>
        /// ValD32 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TD32 ValD32 { get; set; }

        /// <summary>
        /// ValD64 Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TD64 ValD64 { get; set; }

        /// <summary>
        /// ValBlob Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TBlob ValBlob { get; set; }

        /// <summary>
        /// ValBool Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TBool ValBool { get; set; }

        /// <summary>
        /// ValString Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TStringA ValString { get; set; }

        /// <summary>
        /// ValSyncTime Property.
        /// Usage:readWrite
        /// </summary>
        /// <value></value>
        public TSyncTime ValSyncTime { get; set; }

        #endregion


        #region Variable Specific Properties
        /// <summary>
        /// TestVariable3 - Auto Generated Variable Id property
        /// </summary>
        /// <value>ushort</value>
        public override ushort Variable_Id
        {
            // This matches the VariableId constant; if one is changed, the other must be changed
            // with it.
            get { return 6403; }
        }
        /// <summary>
        /// TestVariable3 - Auto Generated Category property
        /// </summary>
        /// <value>ushort</value>
        public override ushort Category
        {
            get { return 32; }
        }
        /// <summary>
        /// TestVariable3 - Auto Generated Func_InterfaceId property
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
            // Returning a constant keeps the hash code consistent with Equals whatever the fields
            // hold, because equal objects always share it; every instance falls into the same hash
            // bucket.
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

            // When the runtime types differ, the result is left to the base class comparison
            // rather than being false here.
            if (this.GetType() != obj.GetType())
                return base.Equals(obj);

            TestVar3 otherObj = (TestVar3)obj;

            // Fields are compared in declaration order and the first mismatch ends the comparison;
            // every field of this object must be non-null.
            if (!ValU8.Equals(otherObj.ValU8))
                return false;
            if (!ValU16.Equals(otherObj.ValU16))
                return false;
            if (!ValU32.Equals(otherObj.ValU32))
                return false;
            if (!ValS8.Equals(otherObj.ValS8))
                return false;
            if (!ValS16.Equals(otherObj.ValS16))
                return false;
            if (!ValS32.Equals(otherObj.ValS32))
                return false;
            if (!ValD32.Equals(otherObj.ValD32))
                return false;
            if (!ValD64.Equals(otherObj.ValD64))
                return false;
            if (!ValBlob.Equals(otherObj.ValBlob))
                return false;
            if (!ValBool.Equals(otherObj.ValBool))
                return false;
            if (!ValString.Equals(otherObj.ValString))
                return false;
            if (!ValSyncTime.Equals(otherObj.ValSyncTime))
                return false;

			return true;
		}

        /// <summary>
        /// Equality operator.
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns><c>true</c> if objs a and b are equal, <c>false</c> otherwise</returns>
        public static bool operator ==(TestVar3 a, TestVar3 b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
                return true;
    
            // If a is null but b is not, return false.
            if ((object)a == null)
                return false;

            // Here a is non-null, so a null b reaches Equals, which returns false for it.
            return a.Equals(b);
        }

        /// <summary>
        /// Not Equality Operator.
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns><c>true</c> if \objs a and b are not equal, <c>false</c> otherwise</returns>
        public static bool operator !=(TestVar3 a, TestVar3 b)
        {
            // This is defined through == so that both operators always give opposite results,
            // including for null operands.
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
            // The write order fixes the wire layout, and the reader must consume the fields in the
            // same order; reordering these calls changes the format.
            try
            {
                ValU8.ToBinaryStream(writer);
                ValU16.ToBinaryStream(writer);
                ValU32.ToBinaryStream(writer);
                ValS8.ToBinaryStream(writer);
                ValS16.ToBinaryStream(writer);
                ValS32.ToBinaryStream(writer);
                ValD32.ToBinaryStream(writer);
                ValD64.ToBinaryStream(writer);
                ValBlob.ToBinaryStream(writer);
                ValBool.ToBinaryStream(writer);
                ValString.ToBinaryStream(writer);
                ValSyncTime.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The exception is rethrown with its stack trace unchanged; a failed write can
                // leave a partly written stream behind.
                throw;
            }
 
        }
        #endregion

    }
}
