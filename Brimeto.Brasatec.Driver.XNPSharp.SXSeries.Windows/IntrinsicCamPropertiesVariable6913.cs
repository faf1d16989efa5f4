/*
 * Wraps one array of CameraIntrinsics2 entries as a device variable with the fixed identifier
 * 6913, and converts it to and from a binary stream. ParseBinaryStream unpacks the array from a
 * reader and records success or failure in Parsed. ToBinaryStream writes the same array back
 * through the array's own serializer, so reading and writing share one layout. Unlike the obsolete
 * variables beside it, this class carries no Obsolete attribute, so using it raises no compiler
 * warning. Equality depends only on the wrapped arrays.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace DeviceMessages
{
    [Variable]
    class IntrinsicCamPropertiesVariable6913 : VariableType
    {
        /// <summary>
        /// Holds the whole payload. The default constructor starts it as an empty array. The second
        /// constructor stores whatever reference it is given, including null.
        /// </summary>
        private TArray<CameraIntrinsics2> intrinsicCamProperties;

        public IntrinsicCamPropertiesVariable6913() { intrinsicCamProperties = new TArray<CameraIntrinsics2>(); }

        public IntrinsicCamPropertiesVariable6913(TArray<CameraIntrinsics2> intrinsicCamProperties) { this.intrinsicCamProperties = intrinsicCamProperties; }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the array straight into the field. Parsed becomes Complete only if UnPack
                // returns without throwing.
                Brimeto.Types.Globals.UnPack<TArray<CameraIntrinsics2>>(reader, out intrinsicCamProperties);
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
                intrinsicCamProperties.ToBinaryStream(writer);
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
            else if (obj.GetType() != typeof(IntrinsicCamPropertiesVariable6913))
            {
                // For an object of any other type, the base class decides.
                return base.Equals(obj);
            }
            else
            {
                IntrinsicCamPropertiesVariable6913 other = (IntrinsicCamPropertiesVariable6913)obj;
                // Only the wrapped arrays are compared. Variable_Id, Category and Func_InterfaceId
                // are fixed for the class and need no check.
                if (!intrinsicCamProperties.Equals(other.intrinsicCamProperties))
                {
                    return false;
                }
                return true;
            }
        }

        public static bool operator ==(IntrinsicCamPropertiesVariable6913 a, IntrinsicCamPropertiesVariable6913 b)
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

        public static bool operator !=(IntrinsicCamPropertiesVariable6913 a, IntrinsicCamPropertiesVariable6913 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// As a constant, the identifier can be read without an instance. Variable_Id returns this
        /// same value.
        /// </summary>
        public const ushort VariableIdValue = 6913;
        public override ushort Variable_Id
        { get { return VariableIdValue; } }

        public override ushort Category => 2;

        public override byte Func_InterfaceId => 27;

        /// <summary>
        /// Converts between the plain array and TArray through casts defined on TArray. The setter
        /// replaces the whole wrapped array, which ToBinaryStream and Equals then use.
        /// </summary>
        public CameraIntrinsics2[] IntrinsicCamProperties { get { return (CameraIntrinsics2[])this.intrinsicCamProperties; } set { this.intrinsicCamProperties = (TArray<CameraIntrinsics2>)value; }}
    }
}
