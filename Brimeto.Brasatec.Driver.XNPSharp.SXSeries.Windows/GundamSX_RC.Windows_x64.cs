/*
 * Defines message classes for device interface 48. They come in request/response pairs keyed by
 * function id (23, 33, 34, 35), along with two value types that carry angle and distance readings.
 * Each message reports its function id, name, interface id and a zero default timeout by
 * overriding members of the DeviceRequest or DeviceResponse base types. Both halves of a pair
 * return the same id and name, so a reply can be matched to its request by those values. The
 * payload-free messages write nothing and mark themselves parsed without reading.
 * DistanceMeasurement writes and reads its status and then its slope distance, in that fixed
 * order.
 */
namespace DeviceMessages
{
    /// <summary>
    /// Response to function 23 on interface 48. It holds six TD64 limit values, each reachable
    /// through a plain get/set property with no validation or range checks.
    /// </summary>
    [global::Brimeto.Types.ResponseAttribute]
    internal class GetInstrumentLimitsResponse2 : global::Brimeto.Types.Devices.DeviceResponse<GetInstrumentLimitsResponse2>
    {
        private global::Brimeto.Types.TD64 _f1PositionLimit;
        private global::Brimeto.Types.TD64 _f2PositionLimit;
        private global::Brimeto.Types.TD64 _f1ScanLimit;
        private global::Brimeto.Types.TD64 _f2ScanLimit;
        private global::Brimeto.Types.TD64 _joystickHaSpeedLimit;
        private global::Brimeto.Types.TD64 _joystickVaSpeedLimit;

        /// <summary>
        /// Duplicates the value returned by Func_Id below. The two are written separately, so
        /// changing one without the other makes them disagree.
        /// </summary>
        public const byte CommandId = 23;
        /// <summary>
        /// Gives every field a fresh TD64 instance, so each property returns a non-null object
        /// before any setter is called.
        /// </summary>
        public GetInstrumentLimitsResponse2()
        {
            _f1PositionLimit = new global::Brimeto.Types.TD64();
            _f2PositionLimit = new global::Brimeto.Types.TD64();
            _f1ScanLimit = new global::Brimeto.Types.TD64();
            _f2ScanLimit = new global::Brimeto.Types.TD64();
            _joystickHaSpeedLimit = new global::Brimeto.Types.TD64();
            _joystickVaSpeedLimit = new global::Brimeto.Types.TD64();
        }

        /// <summary>
        /// Stores the six arguments in the same order as the parameter list. Nothing is checked or
        /// clamped, so callers must pass values in the units and ranges the device expects.
        /// </summary>
        public GetInstrumentLimitsResponse2(
            global::Brimeto.Types.TD64 f1PositionLimit,
            global::Brimeto.Types.TD64 f2PositionLimit,
            global::Brimeto.Types.TD64 f1ScanLimit,
            global::Brimeto.Types.TD64 f2ScanLimit,
            global::Brimeto.Types.TD64 joystickHaSpeedLimit,
            global::Brimeto.Types.TD64 joystickVaSpeedLimit
            )
        {
            _f1PositionLimit = f1PositionLimit;
            _f2PositionLimit = f2PositionLimit;
            _f1ScanLimit = f1ScanLimit;
            _f2ScanLimit = f2ScanLimit;
            _joystickHaSpeedLimit = joystickHaSpeedLimit;
            _joystickVaSpeedLimit = joystickVaSpeedLimit;
        }

        public global::Brimeto.Types.TD64 F1PositionLimit { get { return _f1PositionLimit; } set { this._f1PositionLimit = value; } }

        public global::Brimeto.Types.TD64 F2PositionLimit { get { return _f2PositionLimit; } set { this._f2PositionLimit = value; } }

        public global::Brimeto.Types.TD64 F1ScanLimit { get { return _f1ScanLimit; } set { this._f1ScanLimit = value; } }

        public global::Brimeto.Types.TD64 F2ScanLimit { get { return _f2ScanLimit; } set { this._f2ScanLimit = value; } }

        public global::Brimeto.Types.TD64 JoystickHaSpeedLimit { get { return _joystickHaSpeedLimit; } set { this._joystickHaSpeedLimit = value; } }

        public global::Brimeto.Types.TD64 JoystickVaSpeedLimit { get { return _joystickVaSpeedLimit; } set { this._joystickVaSpeedLimit = value; } }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        /// <summary>
        /// Together with Func_InterfaceId 48, this is the key that identifies the operation. The
        /// StopPositioning, StopMeasurement and RelativeTurnTo pairs below use 33, 34 and 35 on the
        /// same interface.
        /// </summary>
        public override byte Func_Id => (byte)23;

        /// <summary>
        /// The name carries a V2 suffix while the class carries a 2 suffix. The string returned
        /// here is the one reported by Func_Name, not the class name.
        /// </summary>
        public override string Func_Name => "GetInstrumentLimitsV2";

        public override byte Func_InterfaceId => (byte)48;

        /// <summary>
        /// Zero is returned by every message in this namespace. Any timeout handling keyed on this
        /// value treats all of these messages the same way.
        /// </summary>
        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;
    }

    /// <summary>
    /// Trigger Instrument to Stop Positioning
    /// </summary>
    [global::Brimeto.Types.RequestAttribute]
    internal class StopPositioningRequest : global::Brimeto.Types.Devices.DeviceRequest<StopPositioningRequest>
    {
        /// <summary>
        /// Must match Func_Id (33) and StopPositioningResponse's id so that the request and its
        /// reply pair up.
        /// </summary>
        public const byte FunctionId = 33;
        public StopPositioningRequest()
        {
        }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)33;

        public override string Func_Name => "StopPositioning";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;

        /// <summary>
        /// Empty body: the request carries no payload, so zero bytes are written after whatever
        /// framing the caller adds.
        /// </summary>
        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parse the binary stream to each member (of the type) respectively.
        /// </summary>
        /// <param name="reader"><see cref="System.IO.BinaryReader"/> to read from.</param>
        /// <param name="count">Number of bytes, which were sent.</param>
        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
            )
        {
            // No fields are read, so the reader's position is left unchanged and count is not
            // consulted. Any count, including zero, yields Complete.
            try
            {
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                // Records the failure on the message before the exception propagates. The bare
                // throw keeps the original exception and stack trace for the caller.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Reply to StopPositioningRequest. It has the same id (33), name and interface, and no payload
    /// in either direction.
    /// </summary>
    [global::Brimeto.Types.ResponseAttribute]
    internal class StopPositioningResponse : global::Brimeto.Types.Devices.DeviceResponse<StopPositioningResponse>
    {
        public const byte FunctionId = 33;
        public StopPositioningResponse()
        {
        }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)33;

        public override string Func_Name => "StopPositioning";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;

        /// <summary>
        /// Writes nothing, which matches ParseBinaryStream consuming nothing. A round trip through
        /// both methods is therefore byte-for-byte empty.
        /// </summary>
        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parse the binary stream to each member (of the type) respectively.
        /// </summary>
        /// <param name="reader"><see cref="System.IO.BinaryReader"/> to read from.</param>
        /// <param name="count">Number of bytes, which were sent.</param>
        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
            )
        {
            try
            {
                // Marks the reply Complete without reading, so success here depends only on the
                // reply arriving, not on its contents.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Request for function 34. It has the same empty-payload shape as StopPositioningRequest and
    /// differs only in id and name.
    /// </summary>
    [global::Brimeto.Types.RequestAttribute]
    internal class StopMeasurementRequest : global::Brimeto.Types.Devices.DeviceRequest<StopMeasurementRequest>
    {
        public const byte FunctionId = 34;
        public StopMeasurementRequest()
        {
        }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)34;

        public override string Func_Name => "StopMeasurement";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;

        /// <summary>
        /// No payload is written for this request.
        /// </summary>
        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parse the binary stream to each member (of the type) respectively.
        /// </summary>
        /// <param name="reader"><see cref="System.IO.BinaryReader"/> to read from.</param>
        /// <param name="count">Number of bytes, which were sent.</param>
        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
            )
        {
            try
            {
                // Nothing is read. The message is Complete as soon as this runs, whatever count
                // says.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Reply paired with StopMeasurementRequest through the shared id 34 and the name
    /// StopMeasurement.
    /// </summary>
    [global::Brimeto.Types.ResponseAttribute]
    internal class StopMeasurementResponse : global::Brimeto.Types.Devices.DeviceResponse<StopMeasurementResponse>
    {
        public const byte FunctionId = 34;
        public StopMeasurementResponse()
        {
        }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)34;

        public override string Func_Name => "StopMeasurement";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;

        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parse the binary stream to each member (of the type) respectively.
        /// </summary>
        /// <param name="reader"><see cref="System.IO.BinaryReader"/> to read from.</param>
        /// <param name="count">Number of bytes, which were sent.</param>
        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
            )
        {
            try
            {
                // Complete is set without consuming bytes. If the sender included extra bytes,
                // they stay unread in the reader.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Request for function 35, carrying an accuracy and a horizontal and vertical angle as TD64
    /// values. It overrides neither ToBinaryStream nor ParseBinaryStream, so those come from the
    /// base type.
    /// </summary>
    [global::Brimeto.Types.RequestAttribute]
    internal class RelativeTurnToRequest : global::Brimeto.Types.Devices.DeviceRequest<RelativeTurnToRequest>
    {
        private global::Brimeto.Types.TD64 _accuracy;
        private global::Brimeto.Types.TD64 _hAngle;
        private global::Brimeto.Types.TD64 _vAngle;
        public const byte FunctionId = 35;
        public RelativeTurnToRequest()
        {
            // Fresh TD64 instances keep Accuracy, HAngle and VAngle non-null when the
            // parameterless constructor is used, for example before a parser fills them.
            _accuracy = new global::Brimeto.Types.TD64();
            _hAngle = new global::Brimeto.Types.TD64();
            _vAngle = new global::Brimeto.Types.TD64();
        }

        /// <summary>
        /// Assigns the three arguments directly, in accuracy, horizontal, vertical order. No range
        /// or unit checks are made on the angles.
        /// </summary>
        public RelativeTurnToRequest(
            global::Brimeto.Types.TD64 accuracy,
            global::Brimeto.Types.TD64 hAngle,
            global::Brimeto.Types.TD64 vAngle
            )
        {
            _accuracy = accuracy;
            _hAngle = hAngle;
            _vAngle = vAngle;
        }

        public global::Brimeto.Types.TD64 Accuracy { get { return _accuracy; } set { this._accuracy = value; } }

        public global::Brimeto.Types.TD64 HAngle { get { return _hAngle; } set { this._hAngle = value; } }

        public global::Brimeto.Types.TD64 VAngle { get { return _vAngle; } set { this._vAngle = value; } }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)35;

        public override string Func_Name => "RelativeTurnTo";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;
    }

    /// <summary>
    /// Reply to RelativeTurnToRequest. It has no fields, so it reports only that the operation was
    /// answered, not a resulting position.
    /// </summary>
    [global::Brimeto.Types.ResponseAttribute]
    internal class RelativeTurnToResponse : global::Brimeto.Types.Devices.DeviceResponse<RelativeTurnToResponse>
    {
        public const byte FunctionId = 35;
        public RelativeTurnToResponse()
        {
        }

        /// <summary>
        /// Gets a value indicating whether the method is internal.
        /// </summary>
        [global::System.ComponentModel.DefaultValueAttribute(false)]
        public override bool IsInternal => false;

        public override byte Func_Id => (byte)35;

        public override string Func_Name => "RelativeTurnTo";

        public override byte Func_InterfaceId => (byte)48;

        public override global::Brimeto.Types.TU16 DefaultTimeOut => (global::Brimeto.Types.TU16)(ushort)0;

        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parse the binary stream to each member (of the type) respectively.
        /// </summary>
        /// <param name="reader"><see cref="System.IO.BinaryReader"/> to read from.</param>
        /// <param name="count">Number of bytes, which were sent.</param>
        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
            )
        {
            try
            {
                // Nothing is read, so Parsed becomes Complete for any incoming count.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Value type that carries a measurement status with a horizontal and vertical angle. It is
    /// identified on the wire by type code 16198, which Type_Id also returns.
    /// </summary>
    [global::Brimeto.Types.DataAttribute]
    internal class AngularPosition : global::Brimeto.Types.Devices.DeviceValueType
    {
        private MeasureStatus _status;
        private global::Brimeto.Types.TD64 _horizontalAngle;
        private global::Brimeto.Types.TD64 _verticalAngle;
        public const global::System.UInt16 TypeCode = 16198;
        public AngularPosition()
        {
            // A default instance starts with status OK and fresh TD64 angles. A newly created
            // object therefore reads as a successful measurement until fields are overwritten.
            _status = MeasureStatus.OK;
            _horizontalAngle = new global::Brimeto.Types.TD64();
            _verticalAngle = new global::Brimeto.Types.TD64();
        }

        /// <summary>
        /// The parameters h and v map to HorizontalAngle and VerticalAngle in that order.
        /// </summary>
        public AngularPosition(
            MeasureStatus status,
            global::Brimeto.Types.TD64 h,
            global::Brimeto.Types.TD64 v
            )
        {
            _status = status;
            _horizontalAngle = h;
            _verticalAngle = v;
        }

        /// <summary>
        /// Status of the reading that requested an angle measurement.
        /// </summary>
        /// <value>The status.</value>
        public MeasureStatus Status { get { return _status; } set { this._status = value; } }

        /// <summary>
        /// Horizontal angle of angle measurement.
        /// </summary>
        /// <value>The horizontal angle.</value>
        public global::Brimeto.Types.TD64 HorizontalAngle { get { return _horizontalAngle; } set { this._horizontalAngle = value; } }

        /// <summary>
        /// Vertical angle of angle measurement.
        /// </summary>
        /// <value>The vertical angle.</value>
        public global::Brimeto.Types.TD64 VerticalAngle { get { return _verticalAngle; } set { this._verticalAngle = value; } }

        /// <summary>
        /// Kept equal to the TypeCode constant above. The two must be changed together.
        /// </summary>
        public override global::System.UInt16 Type_Id => (global::System.UInt16)16198;

        /// <summary>
        /// A constant hash keeps the contract with Equals: any two instances that compare equal
        /// always share a hash code. In turn, every AngularPosition lands in the same hash bucket.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(
            object obj
            )
        {
            if (obj == null)
            {
                return false;
            }
            // The check is for the exact runtime type, so a subclass instance or any other type is
            // not compared field by field. Those cases fall back to the base type's Equals.
            if (typeof(AngularPosition) != obj.GetType())
            {
                return base.Equals(obj);
            }
            AngularPosition other = (AngularPosition)obj;
            // All three fields must be equal. For example, two readings with equal angles but
            // statuses OK and something else compare unequal.
            return _status.Equals(other._status) && _horizontalAngle.Equals(other._horizontalAngle) && _verticalAngle.Equals(other._verticalAngle);
        }

        public static bool operator ==(
            AngularPosition a,
            AngularPosition b
            )
        {
            // The cast to object makes this an identity null test instead of a recursive call to
            // this operator. Two nulls compare equal. A null and a non-null compare unequal.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            // When b is null, Equals returns false at its first check, so a non-null a never
            // equals null.
            return a.Equals(b);
        }

        public static bool operator !=(
            AngularPosition a,
            AngularPosition b
            )
        {
            // Defined as the exact negation of ==, so the two operators can never both be true or
            // both be false.
            return !(a == b);
        }
    }

    /// <summary>
    /// Value type that carries a distance status and a TU32 slope distance, identified by type code
    /// 43412. It is the only type here that both writes and reads its own fields.
    /// </summary>
    [global::Brimeto.Types.DataAttribute]
    internal class DistanceMeasurement : global::Brimeto.Types.Devices.DeviceValueType
    {
        private DistanceStatus _status;
        private global::Brimeto.Types.TU32 _slopeDistance;
        public const global::System.UInt16 TypeCode = 43412;
        public DistanceMeasurement()
        {
            // Defaults to status OK and a fresh TU32, so an unparsed instance looks like a
            // successful reading.
            _status = DistanceStatus.OK;
            _slopeDistance = new global::Brimeto.Types.TU32();
        }

        public DistanceMeasurement(
            DistanceStatus status,
            global::Brimeto.Types.TU32 slopeDistance
        )
        {
            _status = status;
            _slopeDistance = slopeDistance;
        }

        /// <summary>
        /// Status of distance reading.
        /// </summary>
        /// <value>The status.</value>
        public DistanceStatus Status { get { return _status; } set { this._status = value; } }

        /// <summary>
        /// Slope distance, or range, to the target.
        /// </summary>
        /// <value>The slope distance.</value>
        public global::Brimeto.Types.TU32 SlopeDistance { get { return _slopeDistance; } set { this._slopeDistance = value; } }

        public override global::System.UInt16 Type_Id => (global::System.UInt16)43412;

        /// <summary>
        /// Returns the same constant as AngularPosition, for the same reason: equal instances
        /// always hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(
            object obj
            )
        {
            if (obj == null)
            {
                return false;
            }
            // Only an exact DistanceMeasurement is compared field by field. Other runtime types go
            // to the base type's Equals.
            if (typeof(DistanceMeasurement) != obj.GetType())
            {
                return base.Equals(obj);
            }
            DistanceMeasurement other = (DistanceMeasurement)obj;
            // Both the status and the slope distance must match for two readings to be equal.
            return _status.Equals(other._status) && _slopeDistance.Equals(other._slopeDistance);
        }

        public static bool operator ==(
            DistanceMeasurement a,
            DistanceMeasurement b
        )
        {
            // The object casts avoid re-entering this operator. null == null is true, and null
            // against an instance is false.
            if ((object)a == null)
            {
                return (object)b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(
            DistanceMeasurement a,
            DistanceMeasurement b
        )
        {
            return !(a == b);
        }

        public override void ToBinaryStream(
            global::System.IO.BinaryWriter writer
        )
        {
            try
            {
                // The status is written first through the shared enum writer. ParseBinaryStream
                // reads it back first, so the two methods must keep the same order.
                global::Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<DistanceStatus>((object)_status, writer);
                // The slope distance follows the status and is written by the TU32 itself.
                this._slopeDistance.ToBinaryStream(writer);
            }
            catch (global::System.Exception ex)
            {
                // Rethrows unchanged. Any bytes already written before the failure stay in the
                // writer.
                throw;
            }
        }

        public override void ParseBinaryStream(
            global::System.IO.BinaryReader reader,
            int count
        )
        {
            try
            {
                // Reads the enum first, mirroring ToBinaryStream. If the enum and distance were
                // swapped, each field would be filled from the other's bytes.
                _status = (DistanceStatus)global::Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<DistanceStatus>(reader);
                // Fills the backing field directly by out parameter, replacing the instance
                // created by the constructor.
                global::Brimeto.Types.Globals.UnPack(reader, out _slopeDistance);
                // Complete is set only after both fields are read. A failure partway through skips
                // this line, and the catch marks the object Failed instead.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Complete;
            }
            catch (global::System.Exception ex)
            {
                // _status may already hold the newly read value when the distance read fails. The
                // Failed status is the signal that the fields are inconsistent.
                this.Parsed = global::Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }

        /// <summary>
        /// d and e have their own storage and are not linked to _status or _slopeDistance. Setting
        /// them changes neither what ToBinaryStream writes nor what Equals compares.
        /// </summary>
        public DistanceStatus d { get; set; }

        /// <summary>
        /// Initialized to a fresh TU32 so the property is non-null from construction. d starts at
        /// the zero value of DistanceStatus.
        /// </summary>
        public global::Brimeto.Types.TU32 e { get; set; } = new global::Brimeto.Types.TU32();
    }
}
