using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// This variable type is used to test all the base types.
    /// </summary>
    [Variable]
    internal class Var_TestBaseTypes : VariableType
    {
        /// <summary>
        /// Fields are serialised in the order declared here, and ToBinaryStream depends on it.
        /// Reordering them changes the wire layout.
        /// </summary>
        private TU8 _u8;
        private TU16 _u16;
        private TU32 _u32;
        private TS8 _s8;
        private TS16 _s16;
        private TS32 _s32;
        private TD32 _d32;
        private TD64 _d64;
        private TBlob _blob;
        private TBool _trueOrFalse;
        private TStringA _stringA;
        private TSyncTime _syncTime;
        private TArray<TU32> _array;

        /// <summary>
        ///  Used to test base types : Var_TestBaseTypes : DeviceCommonVariables:513
        /// </summary>
        public const ushort VariableId = 513;

        #region Constructors

        /// <summary>
        /// Constructor
        /// </summary>
        public Var_TestBaseTypes()
        {
            // Every field starts as a default instance so the object can be compared and
            // serialised without nulls.
            _u8 = new TU8();
            _u16 = new TU16();
            _u32 = new TU32();
            _s8 = new TS8();
            _s16 = new TS16();
            _s32 = new TS32();
            _d32 = new TD32();
            _d64 = new TD64();
            _blob = new TBlob();
            _trueOrFalse = new TBool();
            _stringA = new TStringA();
            _syncTime = new TSyncTime();
            // An empty array by default, so its element count starts at zero.
            _array = new TArray<TU32>();
        }

        /// <summary>
        /// Constructor to initialize all members
        /// </summary>
        /// <param name="u8"> A u8 </param>
        /// <param name="u16"> A u16 </param>
        /// <param name="u32"> A u32 </param>
        /// <param name="s8"> A s8 </param>
        /// <param name="s16"> A s16 </param>
        /// <param name="s32"> A s32 </param>
        /// <param name="d32"> A d32 </param>
        /// <param name="d64"> A d64 </param>
        /// <param name="blob"> A blob </param>
        /// <param name="trueOrFalse"> A trueOrFalse </param>
        /// <param name="stringA"> A stringA </param>
        /// <param name="syncTime"> A syncTime </param>
        /// <param name="array"> A array </param>
        public Var_TestBaseTypes(TU8 u8, TU16 u16, TU32 u32, TS8 s8, TS16 s16, TS32 s32, TD32 d32, TD64 d64, TBlob blob, TBool trueOrFalse, TStringA stringA, TSyncTime syncTime, TArray<TU32> array)
        {
            // Arguments are stored as given; no copies are made.
            _u8 = u8;
            _u16 = u16;
            _u32 = u32;
            _s8 = s8;
            _s16 = s16;
            _s32 = s32;
            _d32 = d32;
            _d64 = d64;
            _blob = blob;
            _trueOrFalse = trueOrFalse;
            _stringA = stringA;
            _syncTime = syncTime;
            _array = array;
        }

        #endregion


        #region Variable Type Class Members
        /// <summary>
        /// A u8
        /// </summary>
        public TU8 U8
        {
            get { return _u8; }
            set { _u8 = value; }
        }

        /// <summary>
        /// A u16
        /// </summary>
        public TU16 U16
        {
            get { return _u16; }
            set { _u16 = value; }
        }

        /// <summary>
        /// A u32
        /// </summary>
        public TU32 U32
        {
            get { return _u32; }
            set { _u32 = value; }
        }

        /// <summary>
        /// A s8
        /// </summary>
        public TS8 S8
        {
            get { return _s8; }
            set { _s8 = value; }
        }

        /// <summary>
        /// A s16
        /// </summary>
        public TS16 S16
        {
            get { return _s16; }
            set { _s16 = value; }
        }

        /// <summary>
        /// A s32
        /// </summary>
        public TS32 S32
        {
            get { return _s32; }
            set { _s32 = value; }
        }

        /// <summary>
        /// A d32
        /// </summary>
        public TD32 D32
        {
            get { return _d32; }
            set { _d32 = value; }
        }

        /// <summary>
        /// A d64
        /// </summary>
        public TD64 D64
        {
            get { return _d64; }
            set { _d64 = value; }
        }

        /// <summary>
        /// A blob
        /// </summary>
        public TBlob Blob
        {
            get { return _blob; }
            set { _blob = value; }
        }

        /// <summary>
        /// A trueOrFalse
        /// </summary>
        public TBool TrueOrFalse
        {
            get { return _trueOrFalse; }
            set { _trueOrFalse = value; }
        }

        /// <summary>
        /// A stringA
        /// </summary>
        public TStringA StringA
        {
            get { return _stringA; }
            set { _stringA = value; }
        }

        /// <summary>
        /// A syncTime
        /// </summary>
        public TSyncTime SyncTime
        {
            get { return _syncTime; }
            set { _syncTime = value; }
        }

        /// <summary>
        /// A array
        /// </summary>
        public TU32[] Array
        {
            // The getter converts the TArray to a plain TU32[] through the conversion operator
            // defined on TArray.
            get { return (TU32[])_array; }
            // The setter converts back, so _array is replaced rather than filled with the new
            // elements.
            set { _array = (TArray<TU32>)(value); }
        }

        /// <summary>
        /// Variable_Id 
        /// </summary>
        public override ushort Variable_Id
        {
            // Must stay equal to the VariableId constant 513.
            get { return 513; }
        }

        /// <summary>
        /// Category to which this variable belongs
        /// </summary>
        public override ushort Category
        {
            // Category 32. Each variable in this namespace uses a different category value.
            get { return 32; }
        }

        /// <summary>
        /// Partition in which this variable is available
        /// </summary>
        public override byte Func_InterfaceId
        {
            // Interface 2, the same as the messages in this namespace.
            get { return 2; }
        }

        /// <summary>
        /// GetHashCode
        /// </summary>
        /// <returns> int </returns>
        public override int GetHashCode()
        {
            // The hash is a constant, so equal instances always hash alike whatever their field
            // values.
            return 0;
        }

        /// <summary>
        /// Equals;  This method was implemented since the == and != have been implemented.
        /// </summary>
        /// <param name="obj"> Object passed in to check against.</param>
        /// <returns> bool </returns>
        public override bool Equals(object obj)
        {
            // A null argument is never equal to an instance.
            if (obj == null)
                return false;
            // Dont use GetType alone, it fails if obj derives from base class
            if (obj.GetType() != typeof(Var_TestBaseTypes))
                return base.Equals(obj);
            // Past the exact-type check, the cast cannot fail.
            Var_TestBaseTypes item = (Var_TestBaseTypes)obj;
            // Fields are compared one by one in declaration order, and the first mismatch returns
            // false.
            if (_u8.Equals(item._u8) == false)
                return false;
            if (_u16.Equals(item._u16) == false)
                return false;
            if (_u32.Equals(item._u32) == false)
                return false;
            if (_s8.Equals(item._s8) == false)
                return false;
            if (_s16.Equals(item._s16) == false)
                return false;
            if (_s32.Equals(item._s32) == false)
                return false;
            if (_d32.Equals(item._d32) == false)
                return false;
            if (_d64.Equals(item._d64) == false)
                return false;
            if (_blob.Equals(item._blob) == false)
                return false;
            if (_trueOrFalse.Equals(item._trueOrFalse) == false)
                return false;
            if (_stringA.Equals(item._stringA) == false)
                return false;
            if (_syncTime.Equals(item._syncTime) == false)
                return false;
            // The arrays are compared by TArray's own Equals.
            if (_array.Equals(item._array) == false)
                return false;
            // True is returned only when all thirteen fields matched.
            return true;
        }

        /// <summary>
        ///  == operator
        /// </summary>
        /// <param name="a"> A object to be evaluated</param>
        /// <param name="b"> A object to compare with a</param>
        /// <returns>bool</returns>
        public static bool operator ==(Var_TestBaseTypes a, Var_TestBaseTypes b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                // This also covers the case where both sides are null.
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Both sides are non-null here, so the comparison falls through to field-wise Equals.
            return a.Equals(b);
        }

        /// <summary>
        ///  != operator
        /// </summary>
        /// <param name="a">The first operator</param>
        /// <param name="b">The second operator</param>
        /// <returns> bool</returns>
        public static bool operator !=(Var_TestBaseTypes a, Var_TestBaseTypes b)
        {
            // This is defined through == so the two operators can never disagree.
            return !(a == b);
        }

        /// <summary>
        /// ToBinaryStream
        /// </summary>
        /// <param name="writer"> </param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The write order must match the field order: u8, u16, u32, s8, s16, s32, d32,
                // d64, blob, bool, string, sync time, array.
                _u8.ToBinaryStream(writer);
                _u16.ToBinaryStream(writer);
                _u32.ToBinaryStream(writer);
                _s8.ToBinaryStream(writer);
                _s16.ToBinaryStream(writer);
                _s32.ToBinaryStream(writer);
                _d32.ToBinaryStream(writer);
                _d64.ToBinaryStream(writer);
                _blob.ToBinaryStream(writer);
                _trueOrFalse.ToBinaryStream(writer);
                _stringA.ToBinaryStream(writer);
                _syncTime.ToBinaryStream(writer);
                // The array is written last, after all fixed and variable-size fields.
                _array.ToBinaryStream(writer);

            }
            catch
            {
                throw;
            }
        }
        #endregion
    }
}
