/*
 * Defines three message value types that a device driver exchanges as binary data: camera image
 * settings, four image threshold values, and a pixel coordinate pair. Each derives from
 * DeviceValueType, reports its own ClassTypeId through Type_Id, compares field by field, and reads
 * its fields from a BinaryReader in a fixed order. CameraImageSettings and PixelPosition also
 * write their fields to a BinaryWriter in that same order, so a stream one of them writes can be
 * parsed back by a fresh instance. Parsing records success or failure in the inherited Parsed
 * status before returning or rethrowing.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Holds the captured image size, the source rectangle inside it, four nested calibration and
    /// measurement values, and the image orientation, all written and read as one binary record.
    /// </summary>
    [Data]
    internal class CameraImageSettings : DeviceValueType
    {
        /// <summary>
        /// Unsigned 16-bit image dimensions, written first and read first in the binary layout.
        /// </summary>
        private TU16 imageHeight;
        private TU16 imageWidth;
        /// <summary>
        /// The source origin is signed (TS16) while the source height and width are unsigned
        /// (TU16), so the column and row can hold negative values.
        /// </summary>
        private TS16 sourceColumn;
        private TS16 sourceRow;
        private TU16 sourceHeight;
        private TU16 sourceWidth;
        /// <summary>
        /// Composite members that carry their own binary form; this class delegates their writing,
        /// parsing and comparison to them.
        /// </summary>
        private CalibrationSet cameraProperties;
        private DistanceMeasurement distortionData;
        private FocusData focusProperties;
        private EdmCalibration edmProperties;
        private Direction imageOrientation;
        /// <summary>
        /// Returned by Type_Id; each of the three classes here has a distinct value (6933, 6934,
        /// 6935).
        /// </summary>
        public const ushort ClassTypeId = 6933;
        public CameraImageSettings()
        {
            // Every field gets a fresh instance, so a default-constructed object never holds null
            // members and Equals and ToBinaryStream can call into each field directly.
            this.imageHeight = new TU16();
            this.imageWidth = new TU16();
            this.sourceColumn = new TS16();
            this.sourceRow = new TS16();
            this.sourceHeight = new TU16();
            this.sourceWidth = new TU16();
            this.cameraProperties = new CalibrationSet();
            this.distortionData = new DistanceMeasurement();
            this.focusProperties = new FocusData();
            this.edmProperties = new EdmCalibration();
            // Forward is the orientation used when none is supplied.
            this.imageOrientation = Direction.Forward;
        }
        /// <summary> Rectangle that specifies the image region for scanning.</summary>
        /// <param name="imageHeight">Height of captured video image in pixels </param>
        /// <param name="imageWidth">Width of captured image in pixels</param>
        /// <param name="sourceColumn">Upper left column coordinate of desired image region</param>
        /// <param name="sourceRow">Upper left row coordinate of desired image region</param>
        /// <param name="sourceHeight">Height of desired image region in pixels</param>
        /// <param name="sourceWidth">Width of desired image region in pixels</param>
        /// <param name="cameraProperties">Paramaters indicating the field of view and size of the camera format</param>
        /// <param name="distData">the distortion coefficients of the image</param>
        /// <param name="focusProperties">Parameters about the camera's focus</param>
        public CameraImageSettings(TU16 imageHeight, TU16 imageWidth, TS16 sourceColumn, TS16 sourceRow, TU16 sourceHeight, TU16 sourceWidth, CalibrationSet cameraProperties, DistanceMeasurement distData, FocusData focusProperties, EdmCalibration edmProperties, Direction imageOrientation)
        {
            // Each argument is assigned as given, with no null or range checks; a null argument
            // makes later Equals, ToBinaryStream or ParseBinaryStream calls fail on that field.
            this.imageHeight = imageHeight;
            this.imageWidth = imageWidth;
            this.sourceColumn = sourceColumn;
            this.sourceRow = sourceRow;
            this.sourceHeight = sourceHeight;
            this.sourceWidth = sourceWidth;
            this.cameraProperties = cameraProperties;
            this.distortionData = distData;
            this.focusProperties = focusProperties;
            this.edmProperties = edmProperties;
            this.imageOrientation = imageOrientation;
        }
        /// <summary>
        /// Plain get and set pairs with no validation; they can change fields after construction,
        /// which in turn changes what Equals returns.
        /// </summary>
        public TU16 ImageHeight
        {
            get
            {
                return this.imageHeight;
            }
            set
            {
                this.imageHeight = value;
            }
        }
        public TU16 ImageWidth
        {
            get
            {
                return this.imageWidth;
            }
            set
            {
                this.imageWidth = value;
            }
        }
        public TS16 SourceColumn
        {
            get
            {
                return this.sourceColumn;
            }
            set
            {
                this.sourceColumn = value;
            }
        }
        public TS16 SourceRow
        {
            get
            {
                return this.sourceRow;
            }
            set
            {
                this.sourceRow = value;
            }
        }
        public TU16 SourceHeight
        {
            get
            {
                return this.sourceHeight;
            }
            set
            {
                this.sourceHeight = value;
            }
        }
        public TU16 SourceWidth
        {
            get
            {
                return this.sourceWidth;
            }
            set
            {
                this.sourceWidth = value;
            }
        }
        public CalibrationSet CameraProperties
        {
            get
            {
                return this.cameraProperties;
            }
            set
            {
                this.cameraProperties = value;
            }
        }
        public DistanceMeasurement DistortionData
        {
            get
            {
                return this.distortionData;
            }
            set
            {
                this.distortionData = value;
            }
        }
        public FocusData FocusProperties
        {
            get
            {
                return this.focusProperties;
            }
            set
            {
                this.focusProperties = value;
            }
        }
        public EdmCalibration EdmProperties
        {
            get
            {
                return this.edmProperties;
            }
            set
            {
                this.edmProperties = value;
            }
        }
        public Direction ImageOrientation
        {
            get
            {
                return this.imageOrientation;
            }
            set
            {
                this.imageOrientation = value;
            }
        }
        /// <summary>
        /// Overrides the base property so callers can identify the concrete record type from a
        /// DeviceValueType reference.
        /// </summary>
        public override ushort Type_Id
        {
            get
            {
                return ClassTypeId;
            }
        }
        /// <summary>
        /// A constant hash is consistent with the field-wise Equals even after setters change
        /// fields, but all instances land in the same bucket of a hash-based collection.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {

            // A null argument is never equal; the exact-type test below means a subclass instance
            // falls through to base.Equals instead of the field comparison.
            if (obj == null)
                return false;
            else if (obj.GetType() == typeof(CameraImageSettings))
            {
                // The comparison stops at the first field that differs, in the same order used for
                // serialization.
                CameraImageSettings temp = (CameraImageSettings)obj;
                if (!this.imageHeight.Equals(temp.imageHeight))
                    return false;
                if (!this.imageWidth.Equals(temp.imageWidth))
                    return false;
                if (!this.sourceColumn.Equals(temp.sourceColumn))
                    return false;
                if (!this.sourceRow.Equals(temp.sourceRow))
                    return false;
                if (!this.sourceHeight.Equals(temp.sourceHeight))
                    return false;
                if (!this.sourceWidth.Equals(temp.sourceWidth))
                    return false;
                // Nested members are compared with their own Equals overrides, so their definition
                // of equality decides the result here.
                if (!this.cameraProperties.Equals(temp.cameraProperties))
                    return false;
                if (!this.distortionData.Equals(temp.distortionData))
                    return false;
                if (!this.focusProperties.Equals(temp.focusProperties))
                    return false;
                if (!this.edmProperties.Equals(temp.edmProperties))
                    return false;
                if (!this.imageOrientation.Equals(temp.imageOrientation))
                    return false;
                return true;
            }
            // Reached for any object whose runtime type is not exactly CameraImageSettings.
            return base.Equals(obj);
        }
        public static bool operator ==(CameraImageSettings a, CameraImageSettings b)
        {
            // If both are null, or both are same instance, return true.
            if (ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // The casts to object above keep the null tests from calling this operator again; once
            // both sides are non-null, Equals compares the fields.
            return a.Equals(b);
        }
        public static bool operator !=(CameraImageSettings a, CameraImageSettings b)
        {
            // Defined as the negation of == so the two operators always agree, including on null
            // arguments.
            return !(a == b);
        }
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The write order here must match the read order in ParseBinaryStream; reordering
            // either side makes every later field decode from the wrong bytes.
            try
            {
                this.imageHeight.ToBinaryStream(writer);
                this.imageWidth.ToBinaryStream(writer);
                this.sourceColumn.ToBinaryStream(writer);
                this.sourceRow.ToBinaryStream(writer);
                this.sourceHeight.ToBinaryStream(writer);
                this.sourceWidth.ToBinaryStream(writer);
                this.cameraProperties.ToBinaryStream(writer);
                this.distortionData.ToBinaryStream(writer);
                this.focusProperties.ToBinaryStream(writer);
                this.edmProperties.ToBinaryStream(writer);
                // The orientation is written through the generic enum helper rather than a member
                // method, and it is always the last value in the record.
                CalrivoSerializeRoot.WriteEnum<Direction>(this.imageOrientation, writer);
            }
            catch (Exception )
            {
                // The original exception is rethrown unchanged, and any fields already written
                // stay in the writer's stream.
                throw;
            }
        }
        /// <summary> Parses a binary stream to extract the  values specific to property, with parsed state tracking.</summary>
        /// <param name="reader">the binary Stream containing the values</param>
        /// <param name="count">The aount of values contains in the stream</param>
        /// <exception cref="System.Exception">Failed to parse</exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Each UnPack call consumes the next value from the reader, in the same order
                // ToBinaryStream writes them; the count argument does not affect how many values
                // are read.
                Globals.UnPack(reader, out this.imageHeight);
                Globals.UnPack(reader, out this.imageWidth);
                Globals.UnPack(reader, out this.sourceColumn);
                Globals.UnPack(reader, out this.sourceRow);
                Globals.UnPack(reader, out this.sourceHeight);
                Globals.UnPack(reader, out this.sourceWidth);
                // Nested members are read whole, in the order they were written, before the
                // orientation.
                Globals.UnPack(reader, out this.cameraProperties);
                Globals.UnPack(reader, out this.distortionData);
                Globals.UnPack(reader, out this.focusProperties);
                Globals.UnPack(reader, out this.edmProperties);
                // The enum helper's result is cast back to Direction to restore the field's type.
                this.imageOrientation = (Direction)CalrivoSerializeRoot.ReadEnum<Direction>(reader);
                // Complete is set only after every field, the orientation included, has been read
                // without an exception.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                // On failure, fields unpacked before the error keep their new values, later ones
                // keep their old values, and the status marks the object as unreliable before the
                // exception is rethrown.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    //struct to set the image threshold for the RWC____
    [Data]
    internal class ThresholdSettings : DeviceValueType
    {
        /// <summary>
        /// Four unsigned 16-bit limits, two high and two low, each with an inner and an outer
        /// value.
        /// </summary>
        private TU16 highThresholdOuterValue;
        private TU16 highThresholdInnerValue;
        private TU16 lowThresholdInnerValue;
        private TU16 lowThresholdOuterValue;
        public const ushort ClassTypeId = 6934;
        public ThresholdSettings()
        {
            // The defaults descend from high outer to low outer: 58, 56, 48, 46, so each inner
            // value lies between its outer value and the opposite pair.
            this.highThresholdOuterValue = new TU16(58);
            this.highThresholdInnerValue = new TU16(56);
            this.lowThresholdInnerValue = new TU16(48);
            this.lowThresholdOuterValue = new TU16(46);
        }
        public ThresholdSettings(TU16 highThresholdOuterValue, TU16 highThresholdInnerValue, TU16 lowThresholdInnerValue, TU16 lowThresholdOuterValue)
        {
            // Values are stored as given; nothing enforces the ordering the defaults follow.
            this.highThresholdOuterValue = highThresholdOuterValue;
            this.highThresholdInnerValue = highThresholdInnerValue;
            this.lowThresholdInnerValue = lowThresholdInnerValue;
            this.lowThresholdOuterValue = lowThresholdOuterValue;
        }
        public TU16 HighThresholdOuterValue
        {
            get
            {
                return this.highThresholdOuterValue;
            }
            set
            {
                this.highThresholdOuterValue = value;
            }
        }
        public TU16 HighThresholdInnerValue
        {
            get
            {
                return this.highThresholdInnerValue;
            }
            set
            {
                this.highThresholdInnerValue = value;
            }
        }
        public TU16 LowThresholdInnerValue
        {
            get
            {
                return this.lowThresholdInnerValue;
            }
            set
            {
                this.lowThresholdInnerValue = value;
            }
        }
        public TU16 LowThresholdOuterValue
        {
            get
            {
                return this.lowThresholdOuterValue;
            }
            set
            {
                this.lowThresholdOuterValue = value;
            }
        }
        public override ushort Type_Id
        {
            get
            {
                return ClassTypeId;
            }
        }
        /// <summary>
        /// Same constant-hash scheme as CameraImageSettings, consistent with the field-wise Equals
        /// below.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {

            // Only an exact ThresholdSettings compares field by field; other types, including
            // subclasses, go to base.Equals.
            if (obj == null)
                return false;
            else if (obj.GetType() == typeof(ThresholdSettings))
            {
                ThresholdSettings temp = (ThresholdSettings)obj;
                if (!this.highThresholdOuterValue.Equals(temp.highThresholdOuterValue))
                    return false;
                if (!this.highThresholdInnerValue.Equals(temp.highThresholdInnerValue))
                    return false;
                if (!this.lowThresholdInnerValue.Equals(temp.lowThresholdInnerValue))
                    return false;
                if (!this.lowThresholdOuterValue.Equals(temp.lowThresholdOuterValue))
                    return false;
                return true;
            }
            return base.Equals(obj);
        }
        public static bool operator ==(ThresholdSettings a, ThresholdSettings b)
        {
            // If both are null, or both are same instance, return true.
            if (ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Same null handling as CameraImageSettings: reference identity first, then a
            // one-sided null test, then the field comparison.
            return a.Equals(b);
        }
        public static bool operator !=(ThresholdSettings a, ThresholdSettings b)
        {
            return !(a == b);
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The values are read outer-high, inner-high, inner-low, outer-low, so the stream
                // must hold them in that order.
                Globals.UnPack(reader, out this.highThresholdOuterValue);
                Globals.UnPack(reader, out this.highThresholdInnerValue);
                Globals.UnPack(reader, out this.lowThresholdInnerValue);
                Globals.UnPack(reader, out this.lowThresholdOuterValue);
                this.Parsed = ParsedStatus.Complete;

            }
            catch (Exception )
            {
                // Any fields read before the error keep their new values; only the status records
                // the failure before the exception is rethrown.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    //struct to set and recieve point selection on the image
    [Data]
    internal class PixelPosition : DeviceValueType
    {
        /// <summary>
        /// A pair of 64-bit coordinates, X first, then Y, in both the binary layout and the
        /// equality check.
        /// </summary>
        private TD64 pixelX;
        private TD64 pixelY;
        public const ushort ClassTypeId = 6935;
        public PixelPosition()
        {
            // Defaults to fresh coordinate objects so serialization and comparison never meet a
            // null field.
            this.pixelX = new TD64();
            this.pixelY = new TD64();
        }
        public PixelPosition(TD64 pixelX, TD64 pixelY)
        {
            this.pixelX = pixelX;
            this.pixelY = pixelY;
        }
        public TD64 PixelX
        {
            get
            {
                return this.pixelX;
            }
            set
            {
                this.pixelX = value;
            }
        }
        public TD64 PixelY
        {
            get
            {
                return this.pixelY;
            }
            set
            {
                this.pixelY = value;
            }
        }
        public override ushort Type_Id
        {
            get
            {
                // Returns 6935, the identifier for this record type.
                return ClassTypeId;
            }
        }
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {

            // Coordinates are compared with TD64's own Equals, so whether nearly equal values
            // match depends on that type.
            if (obj == null)
                return false;
            else if (obj.GetType() == typeof(PixelPosition))
            {
                PixelPosition temp = (PixelPosition)obj;
                if (!this.pixelX.Equals(temp.pixelX))
                    return false;
                if (!this.pixelY.Equals(temp.pixelY))
                    return false;
                return true;
            }
            return base.Equals(obj);
        }
        public static bool operator ==(PixelPosition a, PixelPosition b)
        {
            // If both are null, or both are same instance, return true.
            if (ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }
        public static bool operator !=(PixelPosition a, PixelPosition b)
        {
            return !(a == b);
        }
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // X is written before Y, matching the read order in ParseBinaryStream.
                this.pixelX.ToBinaryStream(writer);
                this.pixelY.ToBinaryStream(writer);
            }
            catch (Exception )
            {
                throw;
            }
        }
        /// <summary> Parses a binary stream to extract the  values specific to property, with parsed state tracking.</summary>
        /// <param name="reader">the binary Stream containing the values</param>
        /// <param name="count">The aount of values contains in the stream</param>
        /// <exception cref="System.Exception">Failed to parse</exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads exactly two values, X then Y, and marks the object Complete only after
                // both succeed.
                Globals.UnPack(reader, out this.pixelX);
                Globals.UnPack(reader, out this.pixelY);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                // If Y fails to parse, X keeps the value just read while the status is set to
                // Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
