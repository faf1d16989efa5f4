/*
 * Three device value types, each derived from DeviceValueType, hold typed fields and move them
 * between objects and binary streams. Each class reports a fixed type id through Type_Id and
 * compares instances field by field in Equals and the == operator. Parsing reads the fields one by
 * one through Globals.UnPack in a fixed order that must match the stream layout. It sets Parsed to
 * Complete on success, or to Failed before rethrowing an exception. Writing calls each field's own
 * ToBinaryStream in the same kind of fixed order.
 */
using System;
using System.Linq;
using System.IO;
using Brimeto.Brasatec.DriverCommon.Core.Windows;



using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    #region acc_MeasurementExpMode

    /// <summary>
    /// The Obsolete attribute makes the compiler warn at every use of this class, which still
    /// parses image size, source window and calibration blocks.
    /// </summary>
    [Obsolete]
    [Data]
    internal class ImageAcquisitionSettings : DeviceValueType //image parameters
    {
        /// <summary>
        /// ParseBinaryStream reads the fields in declaration order: the six size and position
        /// values first, then the four composite blocks.
        /// </summary>
        TU16 imageHeight;
        TU16 imageWidth;
        /// <summary>
        /// The source column and row are signed while the heights and widths are unsigned, so only
        /// the source offsets can hold negative values.
        /// </summary>
        TS16 sourceColumn;
        TS16 sourceRow;
        TU16 sourceHeight;
        TU16 sourceWidth;
        CalibrationSet cameraProperties;
        DistanceMeasurement distData;
        FocusData focusProperties;
        EdmCalibration edmProperties;
        /// <summary>
        /// Type_Id returns this constant, and being const it can also be read from the class
        /// without creating an instance.
        /// </summary>
        public const ushort TypeIdValue = 6926;
        /// <summary>Primary constructor</summary>
        public ImageAcquisitionSettings()
        {
            // Every field gets its own fresh instance, so Equals, which calls Equals on each
            // field, can run on a default-constructed object.
            imageHeight = new TU16();
            imageWidth = new TU16();
            sourceColumn = new TS16();
            sourceRow = new TS16();
            sourceHeight = new TU16();
            sourceWidth = new TU16();
            cameraProperties = new CalibrationSet();
            distData = new DistanceMeasurement();
            focusProperties = new FocusData();
            edmProperties = new EdmCalibration();
        }

        /// <summary>
        /// a constructor that sets the image parameters including the image height, image width, source column, source row, source height, source width, camera properties, distortion data, focus properties, and edm properties
        /// </summary>
        public ImageAcquisitionSettings(TU16 imageHeight, TU16 imageWidth, TS16 sourceColumn, TS16 sourceRow, TU16 sourceHeight, TU16 sourceWidth,
            CalibrationSet cameraProperties, DistanceMeasurement distData, FocusData focusProperties, EdmCalibration edmProperties)
        {
            // Each argument is assigned as given with no checks, and callers should pass non-null
            // values because Equals calls Equals on every one of these fields.
            this.imageHeight = imageHeight;
            this.imageWidth = imageWidth;
            this.sourceColumn = sourceColumn;
            this.sourceRow = sourceRow;
            this.sourceHeight = sourceHeight;
            this.sourceWidth = sourceWidth;
            this.cameraProperties = cameraProperties;
            this.distData = distData;
            this.focusProperties = focusProperties;
            this.edmProperties = edmProperties;
        }
        public TU16 ImageHeight 
        { 
            get { return imageHeight; } 
            set { imageHeight = value; } 
        }
        public TU16 ImageWidth
        { 
            get { return imageWidth; } 
            set { imageWidth = value; } 
        }
        public TS16 SourceColumn
        { 
            get { return sourceColumn; } 
            set { sourceColumn = value; } 
        }
        public TS16 SourceRow 
        { 
            get { return sourceRow; } 
            set { sourceRow = value; } 
        }
        public TU16 SourceHeight 
        { 
            get { return sourceHeight; } 
            set { sourceHeight = value; } 
        }
        public TU16 SourceWidth 
        { 
            get { return sourceWidth; } 
            set { sourceWidth = value; } 
        }
        public CalibrationSet CameraProperties 
        {
            get { return cameraProperties; } 
            set { cameraProperties = value; } 
        }
        /// <summary>
        /// The DistortionData property reads and writes the distData field.
        /// </summary>
        public DistanceMeasurement DistortionData 
        { 
            get { return distData; } 
            set { distData = value; } 
        }
        public FocusData FocusProperties 
        { 
            get { return focusProperties; } 
            set { focusProperties = value; } 
        }
        public EdmCalibration EdmProperties 
        { 
            get { return edmProperties; } 
            set { edmProperties = value; } 
        }

        public override ushort Type_Id
        {
            get { return TypeIdValue; }
        }

        /// <summary>
        /// Every instance hashes to 0, so equal objects always get equal hashes whatever their
        /// field values, and all instances share one hash bucket.
        /// </summary>
        public override int GetHashCode() { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) { return false; }
            // An object of any other runtime type, including a subclass, goes to base.Equals
            // instead of this field-wise comparison.
            if (obj.GetType() != typeof(ImageAcquisitionSettings)) { return base.Equals(obj); }
            ImageAcquisitionSettings y = (ImageAcquisitionSettings)obj;
            // Fields are compared in declaration order, and the first mismatch returns false
            // without checking the rest.
            if (!(imageHeight.Equals(y.imageHeight))) { return false; }
            if (!(imageWidth.Equals(y.imageWidth))) { return false; }
            if (!(sourceColumn.Equals(y.sourceColumn))) { return false; }
            if (!(sourceRow.Equals(y.sourceRow))) { return false; }
            if (!(sourceHeight.Equals(y.sourceHeight))) { return false; }
            if (!(sourceWidth.Equals(y.sourceWidth))) { return false; }
            if (!(cameraProperties.Equals(y.cameraProperties))) { return false; }
            if (!(distData.Equals(y.distData))) { return false; }
            if (!(focusProperties.Equals(y.focusProperties))) { return false; }
            if (!(edmProperties.Equals(y.edmProperties))) { return false; }
            return true;
        }
        /// <summary>
        /// Two nulls compare equal, and a non-null left side delegates to Equals, which returns
        /// false for a null right side; a null left with a non-null right, as in null == settings,
        /// gives false.
        /// </summary>
        public static bool operator ==(ImageAcquisitionSettings x, ImageAcquisitionSettings y) { return ((object)x == null && (object)y == null) ? true : ((object)x != null) ? x.Equals(y) : false; }

        /// <summary>
        /// Defined as the exact negation of ==, so the same null rules apply.
        /// </summary>
        public static bool operator !=(ImageAcquisitionSettings x, ImageAcquisitionSettings y) { return !(x == y); }

        /// <summary>
        /// parses a binary reader and converts it to a image parameter format
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) //parses from binary to that accepted by the system to get the image parameters
        {
            
            // The reads must follow the stream layout, because moving one call would shift every
            // later field. If a read throws, the fields already read keep their new values and the
            // rest keep their old ones.
            try
            {
                Globals.UnPack(reader, out imageHeight);
                Globals.UnPack(reader, out imageWidth);
                Globals.UnPack(reader, out sourceColumn);
                Globals.UnPack(reader, out sourceRow);
                Globals.UnPack(reader, out sourceHeight);
                Globals.UnPack(reader, out sourceWidth);
                Globals.UnPack(reader, out cameraProperties);
                Globals.UnPack(reader, out distData);
                Globals.UnPack(reader, out focusProperties);
                Globals.UnPack(reader, out edmProperties);
                // Complete is set only after all ten reads have succeeded.
                Parsed = ParsedStatus.Complete;

                
            }
            catch (Exception) { Parsed = ParsedStatus.Failed; throw; }
        }
    }
    #endregion
    #region MDV_AcquisitionExposure
    [Data]
    internal class ExposureSettings2 : DeviceValueType // gain and exposure time
    {
        /// <summary>
        /// ToBinaryStream writes these fields in declaration order: exposure time, then gain, then
        /// white balance.
        /// </summary>
        TD32 exposureTime;
        TU32 gain;
        RgbColor whiteBalance;
        public const ushort TypeIdValue = 6928;
        /// <summary>Primar constructor</summary>
        public ExposureSettings2()
        {
            // Fresh instances let Equals and ToBinaryStream run on a default-constructed object.
            exposureTime = new TD32();
            gain = new TU32();
            whiteBalance = new RgbColor();
        }

        /// <summary>
        /// sets the exposure time, gain, and white balance
        /// </summary>
        public ExposureSettings2(TD32 exposureTime, TU32 gain, RgbColor whiteBalance)
        {
            // The values are stored as given, and callers should pass non-null values because
            // Equals and ToBinaryStream call into each field.
            this.exposureTime = exposureTime;
            this.gain = gain;
            this.whiteBalance = whiteBalance;
        }
        public TD32 ExposureTime 
        { 
            get { return exposureTime; } 
            set { exposureTime = value; } 
        }
        public TU32 Gain 
        { 
            get { return gain; } 
            set { gain = value; } 
        }
        public RgbColor WhiteBalance 
        { 
            get { return whiteBalance; } 
            set { whiteBalance = value; } 
        }

        public override ushort Type_Id
        {
            get { return TypeIdValue; }
        }

        public override int GetHashCode() { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) { return false; }
            // A different runtime type, including a subclass, falls back to base.Equals.
            if (obj.GetType() != typeof(ExposureSettings2)) { return base.Equals(obj); }
            ExposureSettings2 y = (ExposureSettings2)obj;
            if (!(exposureTime.Equals(y.exposureTime))) { return false; }
            if (!(gain.Equals(y.gain))) { return false; }
            if (!(whiteBalance.Equals(y.whiteBalance))) { return false; }
            return true;
        }
        public static bool operator ==(ExposureSettings2 x, ExposureSettings2 y) { return ((object)x == null && (object)y == null) ? true : ((object)x != null) ? x.Equals(y) : false; }

        public static bool operator !=(ExposureSettings2 x, ExposureSettings2 y) { return !(x == y); }

        /// <summary>
        /// writes the exposure properties to the binary stream
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Each field serializes itself, and this order fixes the byte layout that a reader
                // of the stream has to follow.
                exposureTime.ToBinaryStream(writer);
                gain.ToBinaryStream(writer);
                whiteBalance.ToBinaryStream(writer);
            }
            catch (Exception) { throw; }
        }
    }
    #endregion

    #region MDV_XNPSystemExposureExposureTime
    [Data]
    internal class DoubleDeviceValue : DeviceValueType // exposure time
    {
        /// <summary>
        /// The single stored value is written by ToBinaryStream and filled in by ParseBinaryStream.
        /// </summary>
        TD64 storedValue;
        public const ushort TypeIdValue = 6930;
        /// <summary>Primary constructor</summary>
        public DoubleDeviceValue()
        {
            // The default instance explicitly holds 0.0, not whatever a parameterless TD64 would
            // contain.
            storedValue = new TD64(0.0);
        }

        /// <summary>
        /// Sets the exposure time
        /// </summary>
        public DoubleDeviceValue(TD64 k)
        {
            // Expects a non-null TD64, since Equals, ToBinaryStream and the Value property all
            // pass it straight through.
            storedValue = k;
        }
        public TD64 Value 
        { 
            get { return storedValue; } 
            set { storedValue = value; } 
        }

        public override ushort Type_Id
        {
            get { return TypeIdValue; }
        }

        /// <summary>
        /// The constant hash stays consistent with Equals, which compares only the stored value.
        /// </summary>
        public override int GetHashCode() { return 0; }
        public override bool Equals(object obj)
        {
            if (obj == null) { return false; }
            if (obj.GetType() != typeof(DoubleDeviceValue)) { return base.Equals(obj); }
            DoubleDeviceValue y = (DoubleDeviceValue)obj;
            if (!(storedValue.Equals(y.storedValue))) { return false; }
            return true;
        }
        public static bool operator ==(DoubleDeviceValue x, DoubleDeviceValue y) { return ((object)x == null && (object)y == null) ? true : ((object)x != null) ? x.Equals(y) : false; }

        public static bool operator !=(DoubleDeviceValue x, DoubleDeviceValue y) { return !(x == y); }

        /// <summary>
        /// writes the exposure time to the binary stream
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes exactly one value, the same one ParseBinaryStream reads, so a written
                // object parses back into an equal one when the TD64 round-trips.
                storedValue.ToBinaryStream(writer);
            }
            catch (Exception) { throw; }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack replaces storedValue with the value read from the stream.
                Globals.UnPack(reader, out storedValue);
                // On success the status becomes Complete; a failed read sets Failed and rethrows
                // the exception to the caller.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception) { Parsed = ParsedStatus.Failed; throw; }
        }
    }
    #endregion
}
