/*
 * Wraps one array of CameraCalibration2 entries as a device variable with the fixed identifier
 * 6919, and converts it to and from a binary stream. ParseBinaryStream unpacks the array from a
 * reader and records success or failure in Parsed. ToBinaryStream writes the same array back
 * through the array's own serializer, so reading and writing share one layout. Equality depends
 * only on the wrapped arrays, and the ExtrinsicCamProperties property exposes them as a plain
 * array.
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
    class ExtrinsicCamPropertiesVariable6919 : VariableType
    {
        /// <summary>
        /// Holds the whole payload. The default constructor starts it as an empty array. The second
        /// constructor stores whatever reference it is given, including null.
        /// </summary>
        private TArray<CameraCalibration2> extrinsicCamProperties;

        public ExtrinsicCamPropertiesVariable6919() { extrinsicCamProperties = new TArray<CameraCalibration2>(); }

        public ExtrinsicCamPropertiesVariable6919(TArray<CameraCalibration2> extrinsicCamProperties) { this.extrinsicCamProperties = extrinsicCamProperties; }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the array straight into the field. Parsed becomes Complete only if UnPack
                // returns without throwing.
                Brimeto.Types.Globals.UnPack<TArray<CameraCalibration2>>(reader, out extrinsicCamProperties);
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
                extrinsicCamProperties.ToBinaryStream(writer);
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
            else if (obj.GetType() != typeof(ExtrinsicCamPropertiesVariable6919))
            {
                // For an object of any other type, the base class decides.
                return base.Equals(obj);
            }
            else
            {
                ExtrinsicCamPropertiesVariable6919 other = (ExtrinsicCamPropertiesVariable6919)obj;
                // Only the wrapped arrays are compared. Variable_Id, Category and Func_InterfaceId
                // are fixed for the class and need no check.
                if (!extrinsicCamProperties.Equals(other.extrinsicCamProperties))
                {
                    return false;
                }
                return true;
            }
        }

        public static bool operator ==(ExtrinsicCamPropertiesVariable6919 a, ExtrinsicCamPropertiesVariable6919 b)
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

        public static bool operator !=(ExtrinsicCamPropertiesVariable6919 a, ExtrinsicCamPropertiesVariable6919 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// As a constant, the identifier can be read without an instance. Variable_Id returns this
        /// same value.
        /// </summary>
        public const ushort VariableIdValue = 6919;
        public override ushort Variable_Id
        { get { return VariableIdValue; } }

        public override ushort Category => 1;

        public override byte Func_InterfaceId => 27;

        /// <summary>
        /// Converts between the plain array and TArray through casts defined on TArray. The setter
        /// replaces the whole wrapped array, which ToBinaryStream and Equals then use.
        /// </summary>
        public CameraCalibration2[] ExtrinsicCamProperties { get { return (CameraCalibration2[])this.extrinsicCamProperties; } set { this.extrinsicCamProperties = (TArray<CameraCalibration2>)value; }}
    }
}
