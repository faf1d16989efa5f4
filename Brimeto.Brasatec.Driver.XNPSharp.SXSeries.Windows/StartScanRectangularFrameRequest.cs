/*
 * Defines the message that starts a scan over a rectangular frame and its reply, both on interface
 * 14 with command 5. In wire order, the request carries a ScanResolution, a PointFormat, and the
 * upper-left and lower-right corners as DualAxisValue. The reply carries one TStringA holding a
 * scan header file name. ToBinaryStream and ParseBinaryStream walk the fields in the same order,
 * so the two methods must be changed together. Both classes use a timeout of 5 and record parse
 * success or failure in the base Parsed property.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StartScanRectangularFrameRequest : DeviceRequest<StartScanRectangularFrameRequest>
    {
        /// <summary>
        /// These four fields make up the request body and are serialized in declaration order.
        /// </summary>
        private ScanResolution resolution;
        private PointFormat pointFormat;
        private DualAxisValue upperLeftCorner;
        private DualAxisValue lowerRightCorner;
        public const byte CommandId = 5;

        public StartScanRectangularFrameRequest()
        {
            // The enum fields start at their zero values and both corners as new DualAxisValue
            // instances, so a default request can still be serialized.
            this.resolution = 0;
            this.pointFormat = 0;
            this.upperLeftCorner = new DualAxisValue();
            this.lowerRightCorner = new DualAxisValue();
        }

        public StartScanRectangularFrameRequest(ScanResolution resolution, PointFormat pointFormat, DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner)
        {
            this.resolution = resolution;
            this.pointFormat = pointFormat;
            this.upperLeftCorner = upperLeftCorner;
            this.lowerRightCorner = lowerRightCorner;
        }

        public ScanResolution Resolution
        {
            get
            {
                return this.resolution;
            }
            set
            {
                this.resolution = value;
            }
        }

        public PointFormat PointFormat
        {
            get
            {
                return this.pointFormat;
            }
            set
            {
                this.pointFormat = value;
            }
        }

        public DualAxisValue UpperLeftCorner
        {
            get
            {
                return this.upperLeftCorner;
            }
            set
            {
                this.upperLeftCorner = value;
            }
        }

        public DualAxisValue LowerRightCorner
        {
            get
            {
                return this.lowerRightCorner;
            }
            set
            {
                this.lowerRightCorner = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartScanRectangularFrameAngularResolution";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)5;
        }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            // Both enums are written through CalrivoSerializeRoot, whose widths must match the
            // ReadEnum calls in ParseBinaryStream.
            CalrivoSerializeRoot.WriteEnum<ScanResolution>(this.resolution, writer);
            CalrivoSerializeRoot.WriteEnum<PointFormat>(this.pointFormat, writer);
            // The corners follow the two enums, upper-left first. This order decides which value
            // becomes which corner when the body is read back.
            this.upperLeftCorner.ToBinaryStream(writer);
            this.lowerRightCorner.ToBinaryStream(writer);
        }
            catch (Exception exc_1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // Reading mirrors the write order exactly: resolution, point format, upper-left
            // corner, then lower-right corner.
            this.resolution = (ScanResolution)CalrivoSerializeRoot.ReadEnum<ScanResolution>(reader);
            this.pointFormat = (PointFormat)CalrivoSerializeRoot.ReadEnum<PointFormat>(reader);
                Globals.UnPack<DualAxisValue>(reader, out this.upperLeftCorner);
                Globals.UnPack<DualAxisValue>(reader, out this.lowerRightCorner);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Response]
    internal class StartScanRectangularFrameResponse : DeviceResponse<StartScanRectangularFrameResponse>
    {
        /// <summary>
        /// Scan header file name returned for the started scan. A new TStringA holds its place
        /// until a reply is parsed.
        /// </summary>
        private TStringA scanHeaderFileName;
        public const byte CommandId = 5;

        public StartScanRectangularFrameResponse()
        {
            this.scanHeaderFileName = new TStringA();
        }

        public StartScanRectangularFrameResponse(TStringA scanHeaderFileName)
        {
            this.scanHeaderFileName = scanHeaderFileName;
        }

        public TStringA ScanHeaderFileName
        {
            get
            {
                return this.scanHeaderFileName;
            }
            set
            {
                this.scanHeaderFileName = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartScanRectangularFrameAngularResolution";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)5;
        }
        }

        /// <summary>
        /// Writes the file name through its DeviceValueType serializer as the only content of the
        /// reply body.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            ((DeviceValueType)this.scanHeaderFileName).ToBinaryStream(writer);
        }
            catch (Exception exc_1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            Globals.UnPack<TStringA>(reader, out this.scanHeaderFileName);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
