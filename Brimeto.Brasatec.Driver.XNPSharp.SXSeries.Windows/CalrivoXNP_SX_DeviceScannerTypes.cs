/*
 * Defines the binary message types for one device interface: a settings value with type code 2820,
 * plus events, requests and responses whose Func_InterfaceId is 11. Each class keeps its payload
 * in private fields and exposes them through properties. ParseBinaryStream reads the fields back
 * in the same order that ToBinaryStream writes them, where a class has both. After parsing, the
 * inherited Parsed flag is Complete if every read succeeded, or Failed if one threw, and the
 * exception is then rethrown. Requests and responses come in pairs that share a message code and a
 * Func_Name: 10 for StartDataOutput and 11 for SetMeasureMode.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Core.XnpInternal;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Value type holding four enum settings. Because each enum is written and read through
    /// CalrivoSerializeRoot in a fixed order, changing the field order in either method breaks the
    /// wire format.
    /// </summary>
    [Data]
    internal class DeviceSettings : DeviceValueType
    {
        /// <summary>
        /// Type_Id returns this value, so every instance carries the same code 2820.
        /// </summary>
        public const ushort TypeCode = 2820;

        private DevicePowerState _deviceStatus;
        private MeasureMode2 _mode;
        private LaserStatus _laserStatus;
        private MeasureType _measureMode;

        /// <summary>
        /// All four settings start in their off or baseline states: power Off, TransitMode, laser
        /// Off and Single measurement.
        /// </summary>
        public DeviceSettings()
        {
            _deviceStatus = DevicePowerState.Off;
            _mode = MeasureMode2.TransitMode;
            _laserStatus = LaserStatus.Off;
            _measureMode = MeasureType.Single;
        }
        /// <summary>
        /// The arguments are assigned in a different order than they are declared. Each one still
        /// lands in its matching field, so this has no effect on the result.
        /// </summary>
        public DeviceSettings(
            DevicePowerState deviceState,
            MeasureMode2 mode,
            LaserStatus laserStatus,
            MeasureType measure)
        {
            _deviceStatus = deviceState;
            _measureMode = measure;
            _laserStatus = laserStatus;
            _mode = mode;
        }

        public DevicePowerState PowerState
        {
            get { return _deviceStatus; }
            set { _deviceStatus = value; }
        }

        public MeasureMode2 Mode
        {
            get { return _mode; }
            set { _mode = value; }
        }

        public LaserStatus LaserStatus
        {
            get { return _laserStatus; }
            set { _laserStatus = value; }
        }

        public MeasureType Measure
        {
            get { return _measureMode; }
            set { _measureMode = value; }
        }

        /// <summary>
        /// Value types are identified by this ushort code, while the message classes below use
        /// Func_Id and Func_InterfaceId instead.
        /// </summary>
        public override ushort Type_Id
        {
            get { return TypeCode; }
        }

        /// <summary>
        /// Every instance returns the same hash. This keeps GetHashCode consistent with Equals even
        /// after the public setters change the fields that Equals compares.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Two objects are equal only when both are exactly DeviceSettings and all four settings
        /// match. A null argument gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Any other runtime type, including a subclass, is handed to base.Equals instead of
            // being compared field by field.
            if (obj.GetType() != typeof(DeviceSettings))
                return base.Equals(obj);

            var other = (DeviceSettings)obj;
            // Returns false as soon as any of the four settings differs. For example, two
            // instances that differ only in LaserStatus On versus Off are not equal.
            if (!this._deviceStatus.Equals(other._deviceStatus) ||
                !this._mode.Equals(other._mode) ||
                !this._laserStatus.Equals(other._laserStatus) ||
                !this._measureMode.Equals(other._measureMode))
                return false;

            return true;
        }

        /// <summary>
        /// Null-aware equality. Two null references are equal, a null and a non-null reference are
        /// not, and otherwise the call defers to Equals.
        /// </summary>
        public static bool operator ==(DeviceSettings a, DeviceSettings b)
        {
            // The casts to object stop the null checks from calling this operator again, which
            // would recurse without end. Object.Equals then settles the null cases.
            if ((object)a == null || (object)b == null)
                return Object.Equals((object)a, (object)b);

            return a.Equals(b);
        }

        /// <summary>
        /// Defined as the exact negation of ==, so the two operators can never disagree.
        /// </summary>
        public static bool operator !=(DeviceSettings a, DeviceSettings b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes power state, mode, laser status and measure type in that order. ParseBinaryStream
        /// depends on this same sequence.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<DevicePowerState>(_deviceStatus, writer);
                CalrivoSerializeRoot.WriteEnum<MeasureMode2>(_mode, writer);
                CalrivoSerializeRoot.WriteEnum<LaserStatus>(_laserStatus, writer);
                CalrivoSerializeRoot.WriteEnum<MeasureType>(_measureMode, writer);
            }
            catch (Exception)
            {
                // Rethrows the original exception unchanged. Unlike parsing, a write failure
                // records no status on the object.
                throw;
            }
        }

        /// <summary>
        /// Reads the four enums in the order ToBinaryStream writes them. The count argument plays
        /// no part in how the fields are read.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {                
                // Each value is stored the moment it is read. If a later read throws, the earlier
                // fields already hold the new values while the rest keep their old ones.
                this._deviceStatus = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
                this._mode = (MeasureMode2)CalrivoSerializeRoot.ReadEnum<MeasureMode2>(reader);
                this._laserStatus = (LaserStatus)CalrivoSerializeRoot.ReadEnum<LaserStatus>(reader);
                this._measureMode = (MeasureType)CalrivoSerializeRoot.ReadEnum<MeasureType>(reader);

                // Complete is set only after all four reads have succeeded.
                this.Parsed = ParsedStatus.Complete;                
            }
            catch (Exception)
            {
                // The status is marked Failed before the rethrow, so callers that catch the
                // exception can still check how far parsing got.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Event carrying one distance measurement. Only parsing is overridden here, and it reads the
    /// measurement time, distance, count, position, amplitude and validity flag in that order.
    /// </summary>
    [DeviceEvent]
    internal class DistanceOutputEvent : DeviceEventFromServer<DistanceOutputEvent>
    {
        /// <summary>
        /// The number 10 is also the code of StartDataOutputRequest2 and StartDataOutputResponse2.
        /// This class differs from them by being an event rather than a request or response.
        /// </summary>
        public const byte MessageCode = 10;

        private TSyncTime _measureTime;
        private TU32 _distance;
        private TU32 _count;
        private TU32 _gwPosition;
        private TU32 _receivedAmplitude;
        private TBool _valid;

        /// <summary>
        /// Every field starts as a default-constructed wrapper rather than null, so the properties
        /// return objects even before anything is parsed.
        /// </summary>
        public DistanceOutputEvent()
        {
            _measureTime = new TSyncTime();
            _distance = new TU32();
            _count = new TU32();
            _gwPosition = new TU32();
            _receivedAmplitude = new TU32();
            _valid = new TBool();
        }
        public DistanceOutputEvent(TSyncTime measureTime,
            TU32 distance,
            TU32 count,
            TU32 gwPosition,
            TU32 receivedAmplitude,
            TBool valid)
        {
            _measureTime = measureTime;
            _distance = distance;
            _count = count;
            _gwPosition = gwPosition;
            _receivedAmplitude = receivedAmplitude;
            _valid = valid;
        }

        public TSyncTime MeasureTime
        {
            get { return _measureTime; }
            set { _measureTime = value; }
        }

        public TU32 Distance
        {
            get { return _distance; }
            set { _distance = value; }
        }

        public TU32 Count
        {
            get { return _count; }
            set { _count = value; }
        }

        public TU32 GwPosition
        {
            get { return _gwPosition; }
            set { _gwPosition = value; }
        }

        public TU32 ReceivedAmplitude
        {
            get { return _receivedAmplitude; }
            set { _receivedAmplitude = value; }
        }

        public TBool Valid
        {
            get { return _valid; }
            set { _valid = value; }
        }

        /// <summary>
        /// Together with Func_InterfaceId, this returns the code that identifies the message.
        /// </summary>
        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        /// <summary>
        /// Always false, so the message is not flagged as internal.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "DistanceOutput"; }
        }

        /// <summary>
        /// The same interface number, 11, is returned by every message class in this namespace.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        /// <summary>
        /// The fields are filled through Globals.UnPack out parameters in a fixed order, and the
        /// count argument is not consulted.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {
                // The measurement time is read first. Reordering these calls would shift every
                // later field in the byte stream.
                Globals.UnPack(reader, out _measureTime);
                Globals.UnPack(reader, out _distance);
                Globals.UnPack(reader, out _count);
                Globals.UnPack(reader, out _gwPosition);
                Globals.UnPack(reader, out _receivedAmplitude);
                Globals.UnPack(reader, out _valid);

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
    /// Event with a single boolean payload, and it is marked obsolete. Both directions handle just
    /// that one TBool, so its write and read stay symmetric.
    /// </summary>
    [Obsolete]
    [DeviceEvent]
    internal class JtagFinishedEvent : DeviceEventFromServer<JtagFinishedEvent>
    {
        public const byte MessageCode = 11;

        private TBool _fileTransferSuccessful;

        public JtagFinishedEvent()
        {
            _fileTransferSuccessful = new TBool();
        }

        public JtagFinishedEvent(TBool fileTransferSuccessful)
        {
            _fileTransferSuccessful = fileTransferSuccessful;
        }

        public TBool FileTransferSuccessful
        {
            get { return _fileTransferSuccessful; }
            set { _fileTransferSuccessful = value; }
        }

        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "RunJtagFinished"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        /// <summary>
        /// Writes only the TBool. The exception handler rethrows without recording a status.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _fileTransferSuccessful.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the one TBool, then marks the object Complete. If the read throws, the object is
        /// marked Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {
                Globals.UnPack(reader, out _fileTransferSuccessful);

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
    /// Event carrying a batch of measurement points along with the time of the first point, a
    /// fragment number and a last flag. These are parsed in that order.
    /// </summary>
    [DeviceEvent]
    internal class ScanDataEvent : DeviceEventFromServer<ScanDataEvent>
    {
        /// <summary>
        /// Event code 1 is used only by this class within this namespace.
        /// </summary>
        public const byte MessageCode = 1;

        private TSyncTime _firstPointTime;
        private TArray<MeasurementPoint> _scanPoints;
        private TU32 _fragment;
        private TBool _last;

        public ScanDataEvent()
        {
            this._firstPointTime = new TSyncTime();
            this._scanPoints = new TArray<MeasurementPoint>();
            this._fragment = new TU32();
            this._last = new TBool();
        }

        public ScanDataEvent(TSyncTime firstPointTime,
            TArray<MeasurementPoint> scanPoints,
            TU32 fragment,
            TBool last)
        {
            this._firstPointTime = firstPointTime;
            this._scanPoints = scanPoints;
            this._fragment = fragment;
            this._last = last;
        }

        public TSyncTime FirstPointTime
        {
            get { return _firstPointTime; }
            set { _firstPointTime = value; }
        }

        /// <summary>
        /// Exposes the points as a plain array. Explicit conversion operators translate between
        /// MeasurementPoint[] and the TArray wrapper stored in the field, in both directions.
        /// </summary>
        public MeasurementPoint[] ScanPoints
        {
            get { return (MeasurementPoint[])_scanPoints; }
            set { _scanPoints = (TArray<MeasurementPoint>)value; }
        }

        public TU32 Fragment
        {
            get { return _fragment; }
            set { _fragment = value; }
        }

        public TBool Last
        {
            get { return _last; }
            set { _last = value; }
        }
        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name
        {
            get { return "ScanData"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        /// <summary>
        /// Reads the time, the point array, the fragment and the last flag in sequence. The array's
        /// own encoding determines how many bytes the second call consumes.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {
                Globals.UnPack(reader, out _firstPointTime);
                // The point array sits between the time and the fragment in the stream, so the
                // fragment and flag can only be read after the whole array.
                Globals.UnPack(reader, out _scanPoints);
                Globals.UnPack(reader, out _fragment);
                Globals.UnPack(reader, out _last);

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
    /// Request with a start time, a duration and a period. ToBinaryStream and ParseBinaryStream
    /// both handle these three values in the same order.
    /// </summary>
    [Request]
    internal class StartDataOutputRequest2 : DeviceRequest<StartDataOutputRequest2>
    {
        /// <summary>
        /// This shares code 10 and the name StartDataOutput with its response class.
        /// </summary>
        public const byte MessageCode = 10;

        private TSyncTime _firstMeasureTime;
        private TU32 _measureDuration;
        private TU32 _periodTime;

        public StartDataOutputRequest2()
        {
            this._firstMeasureTime = new TSyncTime();
            this._measureDuration = new TU32();
            this._periodTime = new TU32();
        }
        public StartDataOutputRequest2(
            TSyncTime firstMeasureTime,
            TU32 measureDuration,
            TU32 periodTime)
        {
             this._firstMeasureTime =  firstMeasureTime;
             this._measureDuration = measureDuration;
             this._periodTime =  periodTime;
        }

        public TSyncTime FirstMeasureTime
        {
            get { return _firstMeasureTime; }
            set { _firstMeasureTime = value; }
        }

        public TU32 MeasureDuration
        {
            get { return _measureDuration; }
            set { _measureDuration = value; }
        }

        public TU32 PeriodTime
        {
            get { return _periodTime; }
            set { _periodTime = value; }
        }
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        public override string Func_Name
        {
            get { return "StartDataOutput"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        /// <summary>
        /// Returns zero as a TU16. The response class returns the same value.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }

        /// <summary>
        /// Each wrapper writes itself in turn, first the start time, then the duration, then the
        /// period, matching the read order in ParseBinaryStream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _firstMeasureTime.ToBinaryStream(writer);
                _measureDuration.ToBinaryStream(writer);
                _periodTime.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the three fields back in write order. If any read throws, the object is marked
        /// Failed and the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {
                Globals.UnPack(reader, out _firstMeasureTime);
                Globals.UnPack(reader, out _measureDuration);
                Globals.UnPack(reader, out _periodTime);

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
    /// Response with no payload fields, paired with StartDataOutputRequest2 through the shared code
    /// 10 and interface 11.
    /// </summary>
    [Response]
    internal class StartDataOutputResponse2 : DeviceResponse<StartDataOutputResponse2>
    {
        public const byte MessageCode = 10;

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        public override string Func_Name
        {
            get { return "StartDataOutput"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }

        /// <summary>
        /// Writes no bytes, because the response carries no data.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads nothing from the reader and marks the object Complete straight away.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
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
    /// Request carrying a single MeasureMode2 value, which is written and read as an enum through
    /// CalrivoSerializeRoot.
    /// </summary>
    [Request]
    internal class SetMeasureModeRequest : DeviceRequest<SetMeasureModeRequest>
    {
        public const byte MessageCode = 11;

        private MeasureMode2 _mode;

        /// <summary>
        /// The default is TransitMode, the same starting mode that DeviceSettings uses.
        /// </summary>
        public SetMeasureModeRequest()
        {
            this._mode = MeasureMode2.TransitMode;
        }

        public SetMeasureModeRequest(MeasureMode2 mode)
        {
            this._mode = mode;
        }

        public MeasureMode2 Mode
        {
            get { return _mode; }
            set { _mode = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        public override string Func_Name
        {
            get { return "SetMeasureMode"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }

        /// <summary>
        /// The stream holds only the one enum, so its write and read stay symmetric.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<MeasureMode2>(_mode, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// The mode is stored first and Complete is set after it. A failed read leaves the object
        /// marked Failed and rethrows.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
        {
            try
            {
                this._mode = (MeasureMode2)CalrivoSerializeRoot.ReadEnum<MeasureMode2>(reader);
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
    /// Response with no payload fields, paired with SetMeasureModeRequest through code 11 and
    /// interface 11.
    /// </summary>
    [Response]
    internal class SetMeasureModeResponse : DeviceResponse<SetMeasureModeResponse>
    {
        public const byte MessageCode = 11;

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return MessageCode; }
        }

        public override string Func_Name
        {
            get { return "SetMeasureMode"; }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 11;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (TU16)0; }
        }

        /// <summary>
        /// Writes nothing, because this response has no fields to serialise.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Consumes no bytes and marks the object Complete without reading anything.
        /// </summary>
        public override void ParseBinaryStream(
            BinaryReader reader,
            int count)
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
