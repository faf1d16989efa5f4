/*
 * Carries variable 6941 as a list of RegisterDataValue entries and moves it to and from a binary
 * stream. The constructors set the one TArray field, and DataRegisterPairs converts it to and from
 * a plain array. ToBinaryStream writes the field and ParseBinaryStream reads it back, so the two
 * must agree on layout. A parse leaves Complete or Failed in Parsed, and rethrows on failure.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using R = Brimeto.Types.ParsedStatus;
namespace DeviceMessages
{
    [Variable]
    internal class DataRegisterPairs6941Variable : VariableType
    {
        /// <summary>
        /// All writing, parsing and comparison runs through this one field.
        /// </summary>
        private TArray<RegisterDataValue> pairs;

        /// <summary>
        /// Starting empty lets ToBinaryStream and Equals run before anything is parsed.
        /// </summary>
        public DataRegisterPairs6941Variable()
        {
            pairs = new TArray<RegisterDataValue>();
        }

        public DataRegisterPairs6941Variable(TArray<RegisterDataValue> dataRegisterPairs)
        {
            pairs = dataRegisterPairs;
        }

        /// <summary>
        /// Converts through the TArray cast operators in both directions.
        /// </summary>
        public RegisterDataValue[] DataRegisterPairs
        {
            get
            {
                return (RegisterDataValue[])pairs;
            }
            set
            {
                pairs = (TArray<RegisterDataValue>)value;
            }
        }

        public const ushort VariableIdValue = 6941;

        public override ushort Variable_Id
        {
            get
            {
                return VariableIdValue;
            }
        }

        public override ushort Category
        {
            get
            {
                return 1;
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 27;
            }
        }

        /// <summary>
        /// Returning one constant keeps the hash consistent with Equals whatever the pairs are.
        /// </summary>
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

            // A different runtime type falls back to VariableType's Equals.
            if (obj.GetType() != typeof(DataRegisterPairs6941Variable))
            {
                return base.Equals(obj);
            }

            var dataRegGroup = (DataRegisterPairs6941Variable)obj;
            if (!pairs.Equals(dataRegGroup.pairs))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// If the left side is null, the result is true only for two nulls. Otherwise Equals
        /// handles it and returns false for null.
        /// </summary>
        public static bool operator ==(DataRegisterPairs6941Variable a, DataRegisterPairs6941Variable b)
        {
            if (Object.ReferenceEquals(a, null))
            {
                return Object.ReferenceEquals(b, null);
            }

            return a.Equals(b);
        }

        public static bool operator !=(DataRegisterPairs6941Variable a, DataRegisterPairs6941Variable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            pairs.ToBinaryStream(writer);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // On success pairs holds the freshly read list and Parsed becomes Complete.
                Globals.UnPack<TArray<RegisterDataValue>>(reader, out pairs);
                Parsed = R.Complete;
            }
            catch (Exception)
            {
                // Failed is stored, then the original exception continues to the caller.
                Parsed = R.Failed;
                throw;
            }
        }
    }
}
