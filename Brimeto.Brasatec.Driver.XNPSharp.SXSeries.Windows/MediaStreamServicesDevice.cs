/*
 * Defines the messages of device interface 49, which runs panorama capture: two value types
 * describing panorama images, two events, and request/response pairs that start a rectangular or
 * polygonal panorama or stop one. Each ToBinaryStream writes its class's fields to a BinaryWriter
 * in declaration order, and each ParseBinaryStream here reads its fields back in that same order,
 * so field order is the wire layout. Requests and responses are matched by equal Func_Id,
 * Func_Name and Func_InterfaceId, while the two events differ by Func_Id. Every ParseBinaryStream
 * sets Parsed to Complete on success, or to Failed before rethrowing the exception.
 */
using Brimeto.Core.FileTransfer;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.IO;

namespace DeviceMessages
{
    /// <summary>
    /// Update image information.
    /// Type: Value
    /// </summary>
    [DataAttribute()]
    internal class PanoramaImageInfo : DeviceValueType
    {
        /// <summary>
        /// Name of the update image file
        /// </summary>
        private TStringA imageFileName;

        /// <summary>
        /// File area
        /// </summary>
        private FileArea fileArea;

        /// <summary>
        /// Detail information of the image
        /// </summary>
        private CameraImageSettings imageProperties;

        /// <summary>
        /// Image number. It is to identify the image.
        /// </summary>
        private TU16 imageNumber;

        /// <summary>
        /// Type identifier that Type_Id returns for this value type. The list type below uses the
        /// next number, 12547, so changing one of them can make the two collide.
        /// </summary>
        public const UInt16 TypeIdValue = 12546;
        /// <summary>
        /// Gives every field a fresh empty or zero value, so a default instance can be serialized
        /// or compared without first calling the setters. The file area gets the enum's zero value,
        /// which need not be one of its named members.
        /// </summary>
        public PanoramaImageInfo()
        {
            imageFileName = new TStringA();
            fileArea = 0;
            imageProperties = new CameraImageSettings();
            imageNumber = new TU16();
        }

        /// <summary>
        /// Stores the arguments exactly as given, with no validation. The imgProperties parameter
        /// fills the imageProperties field.
        /// </summary>
        public PanoramaImageInfo(TStringA imageFileName, FileArea fileArea, CameraImageSettings imgProperties, TU16 imageNumber)
        {
            this.imageFileName = imageFileName;
            this.fileArea = fileArea;
            imageProperties = imgProperties;
            this.imageNumber = imageNumber;
        }

        /// <summary>
        /// Name of the update image file
        /// </summary>
        public TStringA ImageFileName
        {
            get
            {
                return imageFileName;
            }

            set
            {
                imageFileName = value;
            }
        }

        /// <summary>
        /// File area
        /// </summary>
        public FileArea FileArea
        {
            get
            {
                return fileArea;
            }

            set
            {
                fileArea = value;
            }
        }

        /// <summary>
        /// Detail information of the image
        /// </summary>
        public CameraImageSettings ImageProperties
        {
            get
            {
                return imageProperties;
            }

            set
            {
                imageProperties = value;
            }
        }

        /// <summary>
        /// Image number. It is to identify the image.
        /// </summary>
        public TU16 ImageNumber
        {
            get
            {
                return imageNumber;
            }

            set
            {
                imageNumber = value;
            }
        }

        /// <summary>
        /// Returns TypeIdValue through the overridden base property, so code holding only a
        /// DeviceValueType can still tell this type apart.
        /// </summary>
        public override UInt16 Type_Id
        {
            get
            {
                return TypeIdValue;
            }
        }

        /// <summary>
        /// Every instance returns the same hash. This stays consistent with the field-wise Equals
        /// below, even after the setters change a field of an object that is already stored
        /// somewhere.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Compares field by field, in serialization order, and returns false at the first
        /// mismatch. For example, two infos with the same name, area and properties but image
        /// numbers 3 and 4 pass three checks and fail on the fourth.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Tests the exact type rather than using "is". Any other type, a subclass included,
            // goes to the base class's Equals instead of being compared by fields.
            if (obj.GetType() != typeof(PanoramaImageInfo))
            {
                return base.Equals(obj);
            }

            var o = (PanoramaImageInfo)obj;
            if (this.imageFileName.Equals(o.imageFileName) == false)
            {
                return false;
            }

            // FileArea is an enum, so this compares the underlying numeric values.
            if (this.fileArea.Equals(o.fileArea) == false)
            {
                return false;
            }

            if (this.imageProperties.Equals(o.imageProperties) == false)
            {
                return false;
            }

            if (this.imageNumber.Equals(o.imageNumber) == false)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Handles a null left operand here, because calling Equals on it would throw. null == null
        /// gives true and null == x gives false. A null right operand reaches Equals, whose null
        /// check returns false.
        /// </summary>
        public static bool operator ==(PanoramaImageInfo left, PanoramaImageInfo right)
        {
            if (object.ReferenceEquals(left, null))
            {
                return object.ReferenceEquals(right, null);
            }

            return left.Equals(right);
        }

        /// <summary>
        /// Defined as the negation of ==, so the two operators cannot disagree.
        /// </summary>
        public static bool operator !=(PanoramaImageInfo left, PanoramaImageInfo right)
        {
            return !(left == right);
        }

        /// <summary>
        /// Suppresses the code-analysis complexity warning for this method. The nested braces below
        /// are plain blocks that run straight through in order and add no branching.
        /// </summary>
        [SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity")]
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The catch rethrows with a bare throw. An exception from any field writer reaches the
            // caller with its stack trace intact, and the fields after it are never written, so
            // the stream can hold a partial record.
            try
            {
                // The write order is name, area, properties, number. Any reader of this value must
                // consume the fields in exactly this order.
                imageFileName.ToBinaryStream(writer);
                {
                    // Enums are written through CalrivoSerializeRoot.WriteEnum. The parse methods
                    // in this file read them back with its counterpart, ReadEnum.
                    CalrivoSerializeRoot.WriteEnum<FileArea>(fileArea, writer);
                    {
                        imageProperties.ToBinaryStream(writer);
                        {
                            imageNumber.ToBinaryStream(writer);
                            {
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// Vector of <see cref="PanoramaImageInfo"/>.
    /// Type: Value
    /// </summary>
    [DataAttribute()]
    internal class PanoramaImageList : DeviceValueType
    {
        /// <summary>
        /// Vector of update infos
        /// </summary>
        private TArray<PanoramaImageInfo> images;

        /// <summary>
        /// Type identifier for the list value type, one above PanoramaImageInfo's 12546.
        /// </summary>
        public const UInt16 TypeIdValue = 12547;
        /// <summary>
        /// Starts as an empty array rather than null, so a default list can be written and compared
        /// straight away.
        /// </summary>
        public PanoramaImageList()
        {
            images = new TArray<PanoramaImageInfo>();
        }

        /// <summary>
        /// Uses the given array as the list's contents. The parameter name updateInfos refers to
        /// the same images field.
        /// </summary>
        public PanoramaImageList(TArray<PanoramaImageInfo> updateInfos)
        {
            images = updateInfos;
        }

        /// <summary>
        /// Vector of update infos
        /// </summary>
        public PanoramaImageInfo[] Images
        {
            // The field is a TArray<PanoramaImageInfo> but the property exposes a plain array. The
            // getter and setter therefore depend on implicit conversions between those two types,
            // one in each direction.
            get
            {
                return images;
            }

            set
            {
                images = value;
            }
        }

        public override UInt16 Type_Id
        {
            get
            {
                return TypeIdValue;
            }
        }

        /// <summary>
        /// The same constant hash as PanoramaImageInfo, which stays consistent with Equals whatever
        /// the list contains.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Equality for lists of the same exact type rests entirely on TArray's own Equals applied
        /// to the images field.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(PanoramaImageList))
            {
                return base.Equals(obj);
            }

            var o = (PanoramaImageList)obj;
            if (this.images.Equals(o.images) == false)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// The same null handling as PanoramaImageInfo's operator: two null lists are equal, and
        /// one null list is unequal to any other.
        /// </summary>
        public static bool operator ==(PanoramaImageList left, PanoramaImageList right)
        {
            if (object.ReferenceEquals(left, null))
            {
                return object.ReferenceEquals(right, null);
            }

            return left.Equals(right);
        }

        public static bool operator !=(PanoramaImageList left, PanoramaImageList right)
        {
            return !(left == right);
        }

        /// <summary>
        /// Writes only the array. How its elements are laid out on the wire is decided by TArray's
        /// serializer.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                images.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Replaces the whole images field with what Globals.UnPack reads through its out
        /// parameter.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out images);
                // Reached only after UnPack returns without throwing.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the message Failed before the bare throw passes the exception on
                // unchanged, so a caller that catches it can still see the parse outcome in
                // Parsed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Event to inform about update images that have changed.
    /// </summary>
    [DeviceEventAttribute()]
    internal class PanoramaUpdateEvent : DeviceEventFromServer<PanoramaUpdateEvent>
    {
        /// <summary>
        /// Name of the update image name
        /// </summary>
        private TStringA imageFileName;

        /// <summary>
        /// File area
        /// </summary>
        private FileArea fileArea;

        /// <summary>
        /// Detail information of the image
        /// </summary>
        private CameraImageSettings imageProperties;

        /// <summary>
        /// Update details
        /// </summary>
        private CaptureProgressValue estimation;

        /// <summary>
        /// Id (= 1) of event <see cref="PanoramaUpdateEvent"/>.
        /// </summary>
        public const byte FuncId = 1;
        /// <summary>
        /// The defaults mirror PanoramaImageInfo's, with a fresh progress value where that type has
        /// an image number.
        /// </summary>
        public PanoramaUpdateEvent()
        {
            imageFileName = new TStringA();
            fileArea = 0;
            imageProperties = new CameraImageSettings();
            estimation = new CaptureProgressValue();
        }

        /// <summary>
        /// Stores the arguments unchanged. imgProperties becomes the imageProperties field.
        /// </summary>
        public PanoramaUpdateEvent(TStringA imageFileName, FileArea fileArea, CameraImageSettings imgProperties, CaptureProgressValue estimation)
        {
            this.imageFileName = imageFileName;
            this.fileArea = fileArea;
            imageProperties = imgProperties;
            this.estimation = estimation;
        }

        /// <summary>
        /// Name of the update image name
        /// </summary>
        public TStringA ImageFileName
        {
            get
            {
                return imageFileName;
            }

            set
            {
                imageFileName = value;
            }
        }

        /// <summary>
        /// File area
        /// </summary>
        public FileArea FileArea
        {
            get
            {
                return fileArea;
            }

            set
            {
                fileArea = value;
            }
        }

        /// <summary>
        /// Detail information of the image
        /// </summary>
        public CameraImageSettings ImageProperties
        {
            get
            {
                return imageProperties;
            }

            set
            {
                imageProperties = value;
            }
        }

        /// <summary>
        /// Update details
        /// </summary>
        public CaptureProgressValue Estimation
        {
            get
            {
                return estimation;
            }

            set
            {
                estimation = value;
            }
        }

        /// <summary>
        /// Id of this event
        /// </summary>
        public override byte Func_Id
        {
            // Returns the FuncId constant, 1. The completion event below uses 2 on the same
            // interface, so the two events stay distinct.
            get
            {
                return FuncId;
            }
        }

        /// <summary>
        /// DefaultValueAttribute only tells component-model tools that false is the default value.
        /// The getter returns false in every case.
        /// </summary>
        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Textual name of this event. The completion event below uses PanoramaComplete.
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "PanoramaUpdate";
            }
        }

        /// <summary>
        /// Interface number 49 is shared by every message in this file. Changing it on one class
        /// would move that message to a different interface.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        /// <summary>
        /// The layout is name, area, properties, estimation. The first three fields match
        /// PanoramaImageInfo's layout, and the progress value takes the place of the image number.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                imageFileName.ToBinaryStream(writer);
                {
                    CalrivoSerializeRoot.WriteEnum<FileArea>(fileArea, writer);
                    {
                        imageProperties.ToBinaryStream(writer);
                        {
                            estimation.ToBinaryStream(writer);
                            {
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads in the same order the writer uses: string, area enum, image settings, then
        /// progress value. Reordering either method breaks the round trip.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out imageFileName);
                {
                    // ReadEnum's result is cast to FileArea before it is stored.
                    fileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                    {
                        Globals.UnPack(reader, out imageProperties);
                        {
                            Globals.UnPack(reader, out estimation);
                            {
                            }
                        }
                    }
                }

                // Set only after all four reads have succeeded.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If a read fails, the fields already read keep their new values, the message is
                // marked Failed, and the exception is rethrown.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Event to inform about the completion of a panorama.
    /// </summary>
    [DeviceEventAttribute()]
    internal class PanoramaCompleteEvent : DeviceEventFromServer<PanoramaCompleteEvent>
    {
        /// <summary>
        /// The image number of a completed panorama image.
        /// </summary>
        private TU32 imageNumber;

        /// <summary>
        /// Id (= 2) of event <see cref="PanoramaCompleteEvent"/>.
        /// </summary>
        public const byte FuncId = 2;
        /// <summary>
        /// Here the image number is a TU32, while PanoramaImageInfo carries a TU16. This code does
        /// no conversion between the two.
        /// </summary>
        public PanoramaCompleteEvent()
        {
            imageNumber = new TU32();
        }

        /// <summary>
        /// Stores the given number unchanged.
        /// </summary>
        public PanoramaCompleteEvent(TU32 imageNumber)
        {
            this.imageNumber = imageNumber;
        }

        /// <summary>
        /// The image number of a completed panorama image.
        /// </summary>
        public TU32 ImageNumber
        {
            get
            {
                return imageNumber;
            }

            set
            {
                imageNumber = value;
            }
        }

        /// <summary>
        /// Id of this event
        /// </summary>
        public override byte Func_Id
        {
            // FuncId 2 on interface 49 is what distinguishes this event from PanoramaUpdateEvent.
            get
            {
                return FuncId;
            }
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Textual name of this event, paired with PanoramaUpdate for the other event.
        /// </summary>
        public override string Func_Name
        {
            get
            {
                return "PanoramaComplete";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        /// <summary>
        /// The payload is only the image number.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                imageNumber.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// A single UnPack call. Parsed becomes Complete once it returns, or Failed followed by a
        /// rethrow if it throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out imageNumber);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Function to start a panorama with a rectangular frame.
    /// </summary>
    [RequestAttribute()]
    internal class StartPanoramaRectangularRequest : DeviceRequest<StartPanoramaRectangularRequest>
    {
        /// <summary>
        /// Resolution
        /// </summary>
        private PanoramaResolution2 resolution;

        /// <summary>
        /// Upper left frame corner
        /// </summary>
        private DualAxisValue upperLeftCorner;

        /// <summary>
        /// Lower right frame corner
        /// </summary>
        private DualAxisValue lowerRightCorner;

        /// <summary>
        /// Desired overlap in %.
        /// Default value = 60%.
        /// </summary>
        private TU8 overlap;

        /// <summary>
        /// Exposure mode
        /// </summary>
        private ExposureMode exposureMode;

        /// <summary>
        /// Id (= 1) of request <see cref="StartPanoramaRectangularRequest"/>.
        /// </summary>
        public const byte FuncId = 1;
        /// <summary>
        /// resolution starts at enum value 0 and exposureMode at ExposureMode.a. overlap takes
        /// whatever value TU8's parameterless constructor gives, because no 60 is assigned in this
        /// code.
        /// </summary>
        public StartPanoramaRectangularRequest()
        {
            resolution = 0;
            upperLeftCorner = new DualAxisValue();
            lowerRightCorner = new DualAxisValue();
            overlap = new TU8();
            exposureMode = ExposureMode.a;
        }

        /// <summary>
        /// Stores the arguments as given. Putting the two corners in the right order and keeping
        /// overlap within the intended percentage range is left to the caller.
        /// </summary>
        public StartPanoramaRectangularRequest(PanoramaResolution2 resolution, DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner, TU8 overlap, ExposureMode exposureMode)
        {
            this.resolution = resolution;
            this.upperLeftCorner = upperLeftCorner;
            this.lowerRightCorner = lowerRightCorner;
            this.overlap = overlap;
            this.exposureMode = exposureMode;
        }

        /// <summary>
        /// Resolution
        /// </summary>
        public PanoramaResolution2 Resolution
        {
            get
            {
                return resolution;
            }

            set
            {
                resolution = value;
            }
        }

        /// <summary>
        /// Upper left frame corner
        /// </summary>
        public DualAxisValue UpperLeftCorner
        {
            get
            {
                return upperLeftCorner;
            }

            set
            {
                upperLeftCorner = value;
            }
        }

        /// <summary>
        /// Lower right frame corner
        /// </summary>
        public DualAxisValue LowerRightCorner
        {
            get
            {
                return lowerRightCorner;
            }

            set
            {
                lowerRightCorner = value;
            }
        }

        /// <summary>
        /// Desired overlap in %.
        /// Default value = 60%.
        /// </summary>
        public TU8 Overlap
        {
            get
            {
                return overlap;
            }

            set
            {
                overlap = value;
            }
        }

        /// <summary>
        /// Exposure mode
        /// </summary>
        public ExposureMode ExposureMode
        {
            get
            {
                return exposureMode;
            }

            set
            {
                exposureMode = value;
            }
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            // Returns the literal 1, the same value as FuncId and as the matching response's
            // Func_Id. Changing any one of them without the others makes them disagree.
            get
            {
                return 1;
            }
        }

        public override string Func_Name
        {
            get
            {
                // The same name as the response, StartPanoramaRectangularFrame. Note it ends in
                // Frame while the class name does not.
                return "StartPanoramaRectangularFrame";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        /// <summary>
        /// 0 is converted explicitly to TU16. Every request and response in this file uses the same
        /// value.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Writes resolution, upper-left corner, lower-right corner, overlap and exposure mode, in
        /// that order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<PanoramaResolution2>(resolution, writer);
                {
                    // Each DualAxisValue serializes itself, and the upper-left corner always comes
                    // first.
                    upperLeftCorner.ToBinaryStream(writer);
                    {
                        lowerRightCorner.ToBinaryStream(writer);
                        {
                            // Overlap is written as a TU8, so the percentage occupies whatever
                            // width TU8 serializes to.
                            overlap.ToBinaryStream(writer);
                            {
                                CalrivoSerializeRoot.WriteEnum<ExposureMode>(exposureMode, writer);
                                {
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// Function to start a panorama.
    /// </summary>
    [ResponseAttribute()]
    internal class StartPanoramaRectangularResponse : DeviceResponse<StartPanoramaRectangularResponse>
    {
        /// <summary>
        /// Name of the panorama header
        /// </summary>
        private TStringA panoramaHeaderFileName;

        /// <summary>
        /// Panorama header file area
        /// </summary>
        private FileArea panoramaHeaderFileArea;

        /// <summary>
        /// Id (= 1) of response <see cref="StartPanoramaRectangularResponse"/>.
        /// </summary>
        public const byte FuncId = 1;
        /// <summary>
        /// The header file name starts empty and its area at the enum's zero value until they are
        /// set.
        /// </summary>
        public StartPanoramaRectangularResponse()
        {
            panoramaHeaderFileName = new TStringA();
            panoramaHeaderFileArea = 0;
        }

        /// <summary>
        /// Stores the header file name and area unchanged.
        /// </summary>
        public StartPanoramaRectangularResponse(TStringA panoramaHeaderFileName, FileArea panoramaHeaderFileArea)
        {
            this.panoramaHeaderFileName = panoramaHeaderFileName;
            this.panoramaHeaderFileArea = panoramaHeaderFileArea;
        }

        /// <summary>
        /// Name of the panorama header
        /// </summary>
        public TStringA PanoramaHeaderFileName
        {
            get
            {
                return panoramaHeaderFileName;
            }

            set
            {
                panoramaHeaderFileName = value;
            }
        }

        /// <summary>
        /// Panorama header file area
        /// </summary>
        public FileArea PanoramaHeaderFileArea
        {
            get
            {
                return panoramaHeaderFileArea;
            }

            set
            {
                panoramaHeaderFileArea = value;
            }
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            // Returns FuncId, 1, matching the rectangular request.
            get
            {
                return FuncId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartPanoramaRectangularFrame";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// The payload is the header file name followed by its file area.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                panoramaHeaderFileName.ToBinaryStream(writer);
                {
                    CalrivoSerializeRoot.WriteEnum<FileArea>(panoramaHeaderFileArea, writer);
                    {
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// Function to start a panorama which has aligned frame. <br />
    /// The frame is defined by a polygon, which must have the vertices in a 
    /// mathematically positively oriented order. <br />
    /// Panorama images are only taken if a vertex of the polygon lies within <br />
    /// the current field of view. <br />
    /// At least 3 and at most 30 vertices are allowed.
    /// </summary>
    [RequestAttribute()]
    internal class StartPanoramaPolygonalRequest : DeviceRequest<StartPanoramaPolygonalRequest>
    {
        /// <summary>
        /// Resolution
        /// </summary>
        private PanoramaResolution2 resolution;

        /// <summary>
        /// Vertices of polygon
        /// </summary>
        private TArray<DualAxisValue> vertices;

        /// <summary>
        /// Desired overlap in %.
        /// Default value = 60%.
        /// </summary>
        private TU8 overlap;

        /// <summary>
        /// Exposure mode
        /// </summary>
        private ExposureMode exposureMode;

        /// <summary>
        /// Id (= 2) of request <see cref="StartPanoramaPolygonalRequest"/>.
        /// </summary>
        public const byte FuncId = 2;
        /// <summary>
        /// The same defaults as the rectangular request, except that the frame is an empty vertex
        /// array instead of two corners.
        /// </summary>
        public StartPanoramaPolygonalRequest()
        {
            resolution = 0;
            vertices = new TArray<DualAxisValue>();
            overlap = new TU8();
            exposureMode = ExposureMode.a;
        }

        /// <summary>
        /// The vertex rules in the summary (3 to 30 vertices, in positive orientation) are not
        /// checked here or in ToBinaryStream, so the caller must keep them.
        /// </summary>
        public StartPanoramaPolygonalRequest(PanoramaResolution2 resolution, TArray<DualAxisValue> vertices, TU8 overlap, ExposureMode exposureMode)
        {
            this.resolution = resolution;
            this.vertices = vertices;
            this.overlap = overlap;
            this.exposureMode = exposureMode;
        }

        /// <summary>
        /// Resolution
        /// </summary>
        public PanoramaResolution2 Resolution
        {
            get
            {
                return resolution;
            }

            set
            {
                resolution = value;
            }
        }

        /// <summary>
        /// Vertices of polygon
        /// </summary>
        public DualAxisValue[] Vertices
        {
            // Like PanoramaImageList.Images, this depends on implicit conversions between
            // TArray<DualAxisValue> and DualAxisValue[].
            get
            {
                return vertices;
            }

            set
            {
                vertices = value;
            }
        }

        /// <summary>
        /// Desired overlap in %.
        /// Default value = 60%.
        /// </summary>
        public TU8 Overlap
        {
            get
            {
                return overlap;
            }

            set
            {
                overlap = value;
            }
        }

        /// <summary>
        /// Exposure mode
        /// </summary>
        public ExposureMode ExposureMode
        {
            get
            {
                return exposureMode;
            }

            set
            {
                exposureMode = value;
            }
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            // Returns the literal 2, which equals FuncId and the polygonal response's Func_Id.
            get
            {
                return 2;
            }
        }

        public override string Func_Name
        {
            get
            {
                // The name differs from the rectangular pair's, so the two start requests can be
                // told apart by name as well as by Func_Id.
                return "StartPanoramaPolygonalFrame";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Unlike the other serializers, this one has no try/catch. Because those blocks only
        /// rethrow, an exception reaches the caller the same way here.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            CalrivoSerializeRoot.WriteEnum<PanoramaResolution2>(resolution, writer);
            // The vertex array sits between resolution and overlap, so its encoded length decides
            // where overlap starts in the stream.
            vertices.ToBinaryStream(writer);
            overlap.ToBinaryStream(writer);
            CalrivoSerializeRoot.WriteEnum<ExposureMode>(exposureMode, writer);
        }
    }

    /// <summary>
    /// Function to start a panorama.
    /// </summary>
    [ResponseAttribute()]
    internal class StartPanoramaPolygonalResponse : DeviceResponse<StartPanoramaPolygonalResponse>
    {
        /// <summary>
        /// Name of the panorama header
        /// </summary>
        private TStringA panoramaHeaderFileName;

        /// <summary>
        /// Panorama header file area
        /// </summary>
        private FileArea panoramaHeaderFileArea;

        /// <summary>
        /// Id (= 2) of response <see cref="StartPanoramaPolygonalResponse"/>.
        /// </summary>
        public const byte FuncId = 2;
        /// <summary>
        /// The same defaults as the rectangular response.
        /// </summary>
        public StartPanoramaPolygonalResponse()
        {
            panoramaHeaderFileName = new TStringA();
            panoramaHeaderFileArea = 0;
        }

        /// <summary>
        /// Stores the header file name and area unchanged.
        /// </summary>
        public StartPanoramaPolygonalResponse(TStringA panoramaHeaderFileName, FileArea panoramaHeaderFileArea)
        {
            this.panoramaHeaderFileName = panoramaHeaderFileName;
            this.panoramaHeaderFileArea = panoramaHeaderFileArea;
        }

        /// <summary>
        /// Name of the panorama header
        /// </summary>
        public TStringA PanoramaHeaderFileName
        {
            get
            {
                return panoramaHeaderFileName;
            }

            set
            {
                panoramaHeaderFileName = value;
            }
        }

        /// <summary>
        /// Panorama header file area
        /// </summary>
        public FileArea PanoramaHeaderFileArea
        {
            get
            {
                return panoramaHeaderFileArea;
            }

            set
            {
                panoramaHeaderFileArea = value;
            }
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Returns FuncId, 2, matching the polygonal request.
                return FuncId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartPanoramaPolygonalFrame";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// The same layout as the rectangular response: header file name, then area.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                panoramaHeaderFileName.ToBinaryStream(writer);
                {
                    CalrivoSerializeRoot.WriteEnum<FileArea>(panoramaHeaderFileArea, writer);
                    {
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
    }

    /// <summary>
    /// Function to stop a panorama.
    /// </summary>
    [RequestAttribute()]
    internal class StopPanoramaRequest : DeviceRequest<StopPanoramaRequest>
    {
        /// <summary>
        /// Id (= 3) of request <see cref="StopPanoramaRequest"/>.
        /// </summary>
        public const byte FuncId = 3;
        /// <summary>
        /// Carries no fields. The message is identified only by interface 49, Func_Id 3 and its
        /// name.
        /// </summary>
        public StopPanoramaRequest()
        {
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                // Returns the literal 3, the same value as FuncId and as StopPanoramaResponse's
                // Func_Id.
                return 3;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StopPanorama";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Nothing is written, because the request has no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No bytes are read. The message is marked Complete straight away, whatever the reader
        /// holds.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Function to stop a panorama.
    /// </summary>
    [ResponseAttribute()]
    internal class StopPanoramaResponse : DeviceResponse<StopPanoramaResponse>
    {
        /// <summary>
        /// Id (= 3) of response <see cref="StopPanoramaResponse"/>.
        /// </summary>
        public const byte FuncId = 3;
        /// <summary>
        /// Carries no fields. A response with Func_Id 3 on interface 49 is enough to match the stop
        /// request.
        /// </summary>
        public StopPanoramaResponse()
        {
        }

        [DefaultValueAttribute(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Id of the function.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return FuncId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StopPanorama";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 49;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Nothing is written, because the response has no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing and marks the response Complete. The catch follows the same
        /// Failed-then-rethrow pattern as the other parsers.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
