/*
 * Wraps one array of RegisterDataValue records as a device variable with the fixed identifier
 * 6926, and converts it to and from a binary stream. ParseBinaryStream unpacks the array from a
 * reader and records the outcome in Parsed. ToBinaryStream writes the same array back through the
 * array's own serializer, so the two methods share one wire layout. Equality depends only on the
 * wrapped arrays, and the public property exposes them as a plain array.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    /// <summary>
    /// Marked obsolete, so the compiler warns wherever this class is used.
    /// </summary>
    [System.Obsolete()]
    [Variable]
    class DataRegisterPairsVariable6926 : VariableType
    {
        /// <summary>
        /// Holds the whole payload. The default constructor starts it as an empty array. The second
        /// constructor stores whatever reference it is given, including null.
        /// </summary>
        private TArray<RegisterDataValue> dataRegisterPairs;

        public DataRegisterPairsVariable6926() { dataRegisterPairs = new TArray<RegisterDataValue>(); }

        public DataRegisterPairsVariable6926(TArray<RegisterDataValue> dataRegisterPairs) { this.dataRegisterPairs = dataRegisterPairs; }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the array straight into the field. Parsed becomes Complete only if UnPack
                // returns without throwing.
                Brimeto.Types.Globals.UnPack<TArray<RegisterDataValue>>(reader, out dataRegisterPairs);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // On any failure the status becomes Failed before the exception is rethrown with
                // its original stack trace. Callers both receive the error and can inspect Parsed.
                Parsed = ParsedStatus.Failed;

                throw;
            }
        }


        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Delegates to the array's serializer. Any exception reaches the caller unchanged.
                dataRegisterPairs.ToBinaryStream(writer);
            }
            catch (Exception ex)
            {
                throw;
            }
        }


        public override int GetHashCode()
        {
            // Every instance returns the same value, so any two instances that Equals treats as
            // equal also share a hash code.
            return 0;
        }


        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() != typeof(DataRegisterPairsVariable6926))
            {
                // For an object of any other type, the base class decides.
                return base.Equals(obj);
            }
            else
            {
                DataRegisterPairsVariable6926 other = (DataRegisterPairsVariable6926)obj;
                // Only the wrapped arrays are compared. Variable_Id, Category and Func_InterfaceId
                // are fixed for the class and need no check.
                if (!dataRegisterPairs.Equals(other.dataRegisterPairs))
                {
                    return false;
                }
                return true;
            }
        }

        public static bool operator ==(DataRegisterPairsVariable6926 a, DataRegisterPairsVariable6926 b)
        {
            // The casts to object keep these null checks from recursing into this operator. Two
            // nulls are equal, and a null left side against a non-null right side is not.
            if ((object)a == null && (object)b == null)
            {
                return true;
            }

            if ((object)a == null)
            {
                return false;
            }
            // Equals returns false when only the right side is null.
            return a.Equals((object)b);

        }

        public static bool operator !=(DataRegisterPairsVariable6926 a, DataRegisterPairsVariable6926 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// As a constant, the identifier can be read without an instance. Variable_Id returns this
        /// same value.
        /// </summary>
        public const ushort VariableIdValue = 6926;
        public override ushort Variable_Id
        { get { return VariableIdValue; } }

        public override ushort Category => 1;

        public override byte Func_InterfaceId => 27;

        /// <summary>
        /// Converts between the plain array and TArray through casts defined on TArray. The setter
        /// replaces the whole wrapped array, which ToBinaryStream and Equals then use.
        /// </summary>
        public RegisterDataValue[] DataRegisterPairs { get { return (RegisterDataValue[])this.dataRegisterPairs; } set { this.dataRegisterPairs = (TArray<RegisterDataValue>)value; }}
    }
}
