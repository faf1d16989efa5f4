/*
 * Holds a camera's intrinsic calibration (image size in pixels, principal point, principal
 * distance, lens distortion, pixel size, a lens type result and angular magnification) as a device
 * value type reported under type id 6924. The two constructors fill every field, either from fixed
 * defaults or from caller values, and the properties read or replace each field one at a time.
 * ToBinaryStream writes the fields in a fixed order and ParseBinaryStream reads them back in that
 * same order, updating the Parsed status, so the two methods must always change together. Equals
 * compares all ten fields, and the equality operators build on it.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Data]
    class CameraIntrinsics2 : DeviceValueType
    {
        /// <summary>
        /// Serialized as an enum through CalrivoSerializeRoot rather than through its own
        /// ToBinaryStream, as is lensType; every other field writes itself.
        /// </summary>
        private Sensor cameraId;
        private TU32 widthPixels;
        private TU32 heightPixels;
        private TD64 principalPointColumn;
        private TD64 principalPointRow;
        private TD64 principalDistance;
        /// <summary>
        /// Nested value type written and read inline between principalDistance and pixelSize, so
        /// its own field layout is part of this message's byte layout.
        /// </summary>
        private LensDistortion distortion;
        private TD64 pixelSize;
        /// <summary>
        /// Despite its name, this field holds a Result value, and the parameterless constructor
        /// sets it to Result.Failure.
        /// </summary>
        private Result lensType;
        private TD64 angularMagnification;
        public const ushort CameraIntrinsicsTypeId = 6924;
        /// <summary>
        /// The defaults place the principal point at the centre of the default image: 2592 / 2 =
        /// 1296 columns and 1944 / 2 = 972 rows. principalDistance and distortion start from their
        /// parameterless constructors, and angular magnification starts at 1.
        /// </summary>
        public CameraIntrinsics2()
        {
            this.cameraId = Sensor.None;
            this.widthPixels = new TU32(2592u);
            this.heightPixels = new TU32(1944u);
            this.principalPointColumn = new TD64(1296d);
            this.principalPointRow = new TD64(972d);
            this.principalDistance = new TD64();
            this.distortion = new LensDistortion();
            this.pixelSize = new TD64(1.4e-06);
            this.lensType = Result.Failure;
            this.angularMagnification = new TD64(1d);
        }

        /// <summary>
        /// Stores each argument exactly as given, with no range checks; the principal point and
        /// principal distance are taken in pixels, as the parameter names state.
        /// </summary>
        public CameraIntrinsics2(
          Sensor cameraId,
          TU32 widthPixels,
          TU32 heightPixels,
          TD64 principalPointColumnInPixels,
          TD64 principalPointRowInPixels,
          TD64 principalDistanceInPixels,
          LensDistortion lensDistorsion,
          TD64 pixelSize,
          Result lensType,
          TD64 angularMagnification)
        {
            this.cameraId = cameraId;
            this.widthPixels = widthPixels;
            this.heightPixels = heightPixels;
            this.principalPointColumn = principalPointColumnInPixels;
            this.principalPointRow = principalPointRowInPixels;
            this.principalDistance = principalDistanceInPixels;
            this.distortion = lensDistorsion;
            this.pixelSize = pixelSize;
            this.lensType = lensType;
            this.angularMagnification = angularMagnification;
        }

        public Sensor CameraId
        {
            get => this.cameraId;
            set => this.cameraId = value;
        }

        public TU32 WidthPixels
        {
            get => this.widthPixels;
            set => this.widthPixels = value;
        }

        public TU32 HeightPixels
        {
            get => this.heightPixels;
            set => this.heightPixels = value;
        }

        public TD64 PrincipalPointColumn
        {
            get => this.principalPointColumn;
            set => this.principalPointColumn = value;
        }

        public TD64 PrincipalPointRow
        {
            get => this.principalPointRow;
            set => this.principalPointRow = value;
        }

        public TD64 PrincipalDistance
        {
            get => this.principalDistance;
            set => this.principalDistance = value;
        }

        public LensDistortion Distortion
        {
            get => this.distortion;
            set => this.distortion = value;
        }

        public TD64 PixelSize
        {
            get => this.pixelSize;
            set => this.pixelSize = value;
        }

        public Result LensType
        {
            get => this.lensType;
            set => this.lensType = value;
        }

        public TD64 AngularMagnification
        {
            get => this.angularMagnification;
            set => this.angularMagnification = value;
        }

        /// <summary>
        /// Returns the constant CameraIntrinsicsTypeId, 6924, for every instance, whatever its
        /// field values.
        /// </summary>
        public override ushort Type_Id { get { return CameraIntrinsicsTypeId; } }

        /// <summary>
        /// A constant hash keeps equal instances hashing alike even though every field can change
        /// through its setter; hashed collections then tell instances apart only through Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Compares the ten fields in declaration order, each through the field type's own Equals,
        /// and returns false at the first mismatch. Only an object whose runtime type is exactly
        /// CameraIntrinsics2 takes this path; any other type, including a derived one, goes to the
        /// base class's Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(CameraIntrinsics2))
            {
                return base.Equals(obj);
            }

            CameraIntrinsics2 other = (CameraIntrinsics2)obj;
            if (!this.cameraId.Equals((object)other.cameraId))
            {
                return false;
            }

            if (!this.widthPixels.Equals((object)other.widthPixels))
            {
                return false;
            }

            if (!this.heightPixels.Equals((object)other.heightPixels))
            {
                return false;
            }

            if (!this.principalPointColumn.Equals((object)other.principalPointColumn))
            {
                return false;
            }

            if (!this.principalPointRow.Equals((object)other.principalPointRow))
            {
                return false;
            }

            if (!this.principalDistance.Equals((object)other.principalDistance))
            {
                return false;
            }

            if (!this.distortion.Equals((object)other.distortion))
            {
                return false;
            }

            if (!this.pixelSize.Equals((object)other.pixelSize))
            {
                return false;
            }

            if (!this.lensType.Equals((object)other.lensType))
            {
                return false;
            }

            if (!this.angularMagnification.Equals((object)other.angularMagnification))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Two null references are equal, and one null with one non-null is not; the casts to
        /// object keep these null tests from calling this operator again. Otherwise Equals decides.
        /// </summary>
        public static bool operator ==(CameraIntrinsics2 a, CameraIntrinsics2 b)
        {
            if ((object)a == null || (object)b == null)
                return (object)a == null && (object)b == null;
            return a.Equals((object)b);
        }

        public static bool operator !=(CameraIntrinsics2 a, CameraIntrinsics2 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// This write order defines the wire layout and must match the read order in
        /// ParseBinaryStream field for field. The two enum fields go through
        /// CalrivoSerializeRoot.WriteEnum, and any exception is rethrown unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
                this.widthPixels.ToBinaryStream(writer);
                this.heightPixels.ToBinaryStream(writer);
                this.principalPointColumn.ToBinaryStream(writer);
                this.principalPointRow.ToBinaryStream(writer);
                this.principalDistance.ToBinaryStream(writer);
                this.distortion.ToBinaryStream(writer);
                this.pixelSize.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Result>(this.lensType, writer);
                this.angularMagnification.ToBinaryStream(writer);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the fields in the order ToBinaryStream writes them and overwrites this instance in
        /// place, so reordering either method breaks the round trip.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Globals.UnPack<TU32>(reader, out this.widthPixels);
                Globals.UnPack<TU32>(reader, out this.heightPixels);
                Globals.UnPack<TD64>(reader, out this.principalPointColumn);
                Globals.UnPack<TD64>(reader, out this.principalPointRow);
                Globals.UnPack<TD64>(reader, out this.principalDistance);
                Globals.UnPack<LensDistortion>(reader, out this.distortion);
                Globals.UnPack<TD64>(reader, out this.pixelSize);
                this.lensType = (Result)CalrivoSerializeRoot.ReadEnum<Result>(reader);
                Globals.UnPack<TD64>(reader, out this.angularMagnification);
                // Parsed is set to Complete only after every field has been read without an
                // exception.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception ex)
            {
                // On any failure, Parsed becomes Unknown before the exception is rethrown. Fields
                // read before the failure keep their new values, so the object can hold a mix of
                // old and new data.
                this.Parsed = ParsedStatus.Unknown;
                throw;
            }
        }
    }
}
