/*
 * Wraps one array of CameraOrientation entries as a device variable with the fixed identifier
 * 6922, and converts it to and from a binary stream. ParseBinaryStream unpacks the array from a
 * reader and records success or failure in Parsed. ToBinaryStream writes the same array back
 * through the array's own serializer. Equality depends only on the wrapped arrays, and the Mount
 * property exposes them as a plain array.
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
    class MountVariable6922 : VariableType
    {
        /// <summary>
        /// Holds the whole payload. The default constructor starts it as an empty array. The second
        /// constructor stores whatever reference it is given, including null.
        /// </summary>
        private TArray<CameraOrientation> mount;

        public MountVariable6922() { mount = new TArray<CameraOrientation>(); }

        public MountVariable6922(TArray<CameraOrientation> mount) { this.mount = mount; }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the array straight into the field. Parsed becomes Complete only if UnPack
                // returns without throwing.
                Brimeto.Types.Globals.UnPack<TArray<CameraOrientation>>(reader, out mount);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // On any failure the status becomes Failed before the exception is rethrown with
                // its original stack trace, so callers also see the error.
                Parsed = ParsedStatus.Failed;

                throw;
            }
        }


        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Delegates to the array's serializer. Any exception reaches the caller unchanged.
                mount.ToBinaryStream(writer);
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
            else if (obj.GetType() != typeof(MountVariable6922))
            {
                // For an object of any other type, the base class decides.
                return base.Equals(obj);
            }
            else
            {
                MountVariable6922 other = (MountVariable6922)obj;
                // Only the wrapped arrays are compared. The identifier and the category are fixed
                // for the class.
                if (!mount.Equals(other.mount))
                {
                    return false;
                }
                return true;
            }
        }

        public static bool operator ==(MountVariable6922 a, MountVariable6922 b)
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

        public static bool operator !=(MountVariable6922 a, MountVariable6922 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// As a constant, the identifier can be read without an instance. Variable_Id returns this
        /// same value.
        /// </summary>
        public const ushort VariableIdValue = 6922;
        public override ushort Variable_Id
        { get { return VariableIdValue; } }

        public override ushort Category => 2;

        public override byte Func_InterfaceId => 27;

        /// <summary>
        /// Converts through casts defined on TArray. The setter replaces the whole wrapped array.
        /// </summary>
        public CameraOrientation[] Mount { get { return (CameraOrientation[])this.mount; } set { this.mount = (TArray<CameraOrientation>)value; }}
    }
}
