namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    using Brimeto.Core.CommonTypes; 
   
    /// <summary>
    /// This message reports a tilt reading with its lock status, distance and angle data.
    /// </summary>
    [DataAttribute]
    internal class TiltReading : DeviceValueType
    {
        #region Fields

        /// <summary>
        /// These six fields make up both the wire layout and the equality check; a new field has to
        /// be added to ToBinaryStream, ParseBinaryStream and Equals together.
        /// </summary>
        private TU32 counter;
        private TSyncTime syncTime;
        private LockState lockStatus;
        private DistanceMeasurement distance;
        private AngularPosition angle;
        private TiltMeasurement tilt;

        /// <summary>
        /// The type identifier of this message.
        /// </summary>
        public const ushort TypeCode = 61819;

        #endregion Fields

        #region Constructors

        /// <summary>
        /// Creates an instance of TiltReading.
        /// </summary>
        public TiltReading() 
        {
            this.counter = new TU32();
            this.syncTime = new TSyncTime();
            // The default lock status is Locked; a new instance differs from a parsed one only in
            // the values read.
            this.lockStatus = LockState.Locked;
            this.distance = new DistanceMeasurement();
            this.angle = new AngularPosition();
            this.tilt = new TiltMeasurement();
        }

        /// <summary>
        /// Creates an instance of TiltReading.
        /// </summary>
        /// <param name="counter">the counter</param>
        /// <param name="time">the synchronization time</param>
        /// <param name="lockStatus">the lock status</param>
        /// <param name="distData">the distance data</param>
        /// <param name="angleData">the angle data</param>
        /// <param name="tiltData">the tilt data</param>
        public TiltReading(TU32 counter, TSyncTime time, LockState lockStatus, DistanceMeasurement distData, AngularPosition angleData, TiltMeasurement tiltData) 
        {
            // The arguments are stored as given, with no null check, so a null argument makes
            // Equals or ToBinaryStream throw later.
            this.counter = counter;
            this.syncTime = time;
            this.lockStatus = lockStatus;
            this.distance = distData;
            this.angle = angleData;
            this.tilt = tiltData;
        }

        #endregion Constructors

        #region Properties

        /// <summary>
        /// Gets or sets the counter.
        /// </summary>
        public TU32 Counter
        {
            get { return this.counter; }
            set { this.counter = value; }
        }

        /// <summary>
        /// Gets or sets the synchronization time.
        /// </summary>
        public TSyncTime SyncTime
        {
            get { return this.syncTime; }
            set { this.syncTime = value; }
        }

        /// <summary>
        /// Gets or sets the lock status.
        /// </summary>
        public LockState LockStatus
        {
            get { return this.lockStatus; }
            set { this.lockStatus = value; }
        }

        /// <summary>
        /// Gets or sets the distance data.
        /// </summary>
        public DistanceMeasurement Distance
        {
            get { return this.distance; }
            set { this.distance = value; }
        }

        /// <summary>
        /// Gets or sets the angle data.
        /// </summary>
        public AngularPosition Angle
        {
            get { return this.angle; }
            set { this.angle = value; }
        }

        /// <summary>
        /// Gets or sets the tilt data.
        /// </summary>
        public TiltMeasurement Tilt
        {
            get { return this.tilt; }
            set { this.tilt = value; }
        }

        #endregion Properties
        /// <summary>
        /// Gets the type identifier.
        /// </summary>
        public override UInt16 Type_Id { get { return TypeCode; } }

        #region Operators
        /// <summary>
        /// Provides a hash function for TiltReading
        /// </summary>
        /// <returns>hash value for this message.</returns>
        public override int GetHashCode()
        {
            // Every instance hashes to the same value, so equal messages always share a hash code;
            // hashed collections of these messages degrade to linear search. Any hash that
            // replaces this must draw only on the fields compared in Equals.
            return 0;
        }

        /// <summary>
        /// Will check the equality of two TiltReading messages.
        /// </summary>
        /// <param name="obj">TiltReading to compare</param>
        /// <returns>true if equal, false otherwise</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // An object of any other runtime type, including a subclass, is compared by the base
            // class rules instead of field by field.
            if (obj.GetType() != typeof(TiltReading))
                return base.Equals(obj);

            TiltReading other = (TiltReading)obj;

            // Fields are compared in declaration order and the first mismatch returns false; every
            // field must match for equality.
            if (!this.counter.Equals(other.counter))
               return false;

            if (!this.syncTime.Equals(other.syncTime))
               return false;

            if (!this.lockStatus.Equals(other.lockStatus))
               return false;

            if (!this.distance.Equals(other.distance))
               return false;

            if (!this.angle.Equals(other.angle))
               return false;

            if (!this.tilt.Equals(other.tilt))
               return false;

            return true;
        }

        /// <summary>
        /// Overloads == operator.
        /// </summary>
        /// <param name="a">TiltReading to be compared</param>
        /// <param name="b">TiltReading to be compared</param>
        /// <returns>true if and only of a and b are semantically equal</returns>
        public static bool operator ==(TiltReading a, TiltReading b)
        {
            // The casts to object force reference comparison, so a null operand does not recurse
            // into this operator or call Equals on null. Two nulls compare equal; one null
            // compares unequal.
            if (((object)a == null) || ((object)b == null))
                return (object)a == (object)b;

            return a.Equals(b);
        }

        /// <summary>
        /// Overloads != operator.
        /// </summary>
        /// <param name="a">TiltReading to be compared</param>
        /// <param name="b">TiltReading to be compared</param>
        /// <returns>true if and only of a and b are not semantically equal</returns>
        public static bool operator !=(TiltReading a, TiltReading b)
        {
            // Defined through == so the two operators can never disagree.
            return !(a == b);
        }

        #endregion Operators
        #region Serialization

        /// <summary>
        /// Serializes this object to the writer.
        /// </summary>
        /// <param name="writer">the binary writer to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Fields are written in the same order ParseBinaryStream reads them: counter, sync
            // time, lock status, distance, angle, tilt. Reordering either side alone misaligns
            // every later field on the wire.
            try
            {
                /// Serialize Counter
                this.counter.ToBinaryStream(writer);

                /// Serialize SyncTime
                this.syncTime.ToBinaryStream(writer);

                /// Serialize LockStatus
                CalrivoSerializeRoot.WriteEnum<LockState>(this.lockStatus, writer);

                /// Serialize Distance
                this.distance.ToBinaryStream(writer);

                /// Serialize Angle
                this.angle.ToBinaryStream(writer);

                /// Serialize Tilt
                this.tilt.ToBinaryStream(writer);

                return;
            }
            catch (Exception)
            {
                // The exception is rethrown unchanged with its original stack trace; nothing is
                // written to the stream after the failing field, but earlier fields may already
                // have been written.
                throw;
            }
        }

        /// <summary>
        /// Parses this object on the specified stream.
        /// </summary>
        /// <param name="reader">the binary reader to use</param>
        /// <param name="count">the number of bytes to parse</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The read order must mirror ToBinaryStream exactly. The count argument is not
            // consulted; the number of bytes consumed is decided by each unpacked field.
            try
            {
                /// Unpack Counter
                Globals.UnPack(reader, out this.counter);

                /// Unpack SyncTime
                Globals.UnPack(reader, out this.syncTime);

                /// Unpack LockStatus
                this.lockStatus = (LockState)CalrivoSerializeRoot.ReadEnum<LockState>(reader);

                /// Unpack Distance
                Globals.UnPack(reader, out this.distance);

                /// Unpack Angle
                Globals.UnPack(reader, out this.angle);

                /// Unpack Tilt
                Globals.UnPack(reader, out this.tilt);

                // Parsed is set to Parsed_Ok only after all six fields were read without an
                // exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // On failure Parsed records the error before the exception is rethrown, so callers
                // that catch it can still inspect the status. Fields read before the failure keep
                // their new values, so the object may hold a mix of old and new data.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Serialization

        public AngularPosition l { get; set; } = new AngularPosition();
    }
    /// <summary>
    /// This message is used to lock and unlock the tilt and azimuth axis for the laser 
    /// pointer.
    /// </summary>
    [DataAttribute]
    internal class LockModeValue : DeviceValueType
    {
        #region Fields

        private LockMode lockMode;

        /// <summary>
        /// The type identifier of this message.
        /// </summary>
        public const ushort TypeCode = 57352;

        #endregion Fields
        #region Constructors

        /// <summary>
        /// Creates an instance of LockModeValue.
        /// </summary>
        public LockModeValue() 
        {
            // The default mode is LockedOnLastPoint.
            this.lockMode = LockMode.LockedOnLastPoint;
        }

        /// <summary>
        /// Creates an instance of LockModeValue.
        /// </summary>
        /// <param name="lockMode">the lock mode</param>
        public LockModeValue(LockMode lockMode) 
        {
            this.lockMode = lockMode;
        }

        #endregion Constructors

        #region Properties

        /// <summary>
        /// Gets or sets the lock mode.
        /// </summary>
        public LockMode LockMode
        {
            get { return this.lockMode; }
            set { this.lockMode = value; }
        }

        #endregion Properties
        /// <summary>
        /// Gets the type identifier.
        /// </summary>
        public override UInt16 Type_Id { get { return TypeCode; } }

        #region Operators
        /// <summary>
        /// Provides a hash function for LockModeValue
        /// </summary>
        /// <returns>hash value for this message.</returns>
        public override int GetHashCode()
        {
            // A constant hash keeps equal instances consistent with Equals but puts every instance
            // in the same bucket.
            return 0;
        }

        /// <summary>
        /// Will check the equality of two LockModeValue messages.
        /// </summary>
        /// <param name="obj">LockModeValue to compare</param>
        /// <returns>true if equal, false otherwise</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Objects of other runtime types fall back to the base class comparison.
            if (obj.GetType() != typeof(LockModeValue))
                return base.Equals(obj);

            LockModeValue other = (LockModeValue)obj;

            if (!this.lockMode.Equals(other.lockMode))
               return false;

            return true;
        }

        /// <summary>
        /// Overloads == operator.
        /// </summary>
        /// <param name="a">LockModeValue to be compared</param>
        /// <param name="b">LockModeValue to be compared</param>
        /// <returns>true if and only of a and b are semantically equal</returns>
        public static bool operator ==(LockModeValue a, LockModeValue b)
        {
            // The object casts make a null check by reference, avoiding a recursive call to this
            // operator.
            if (((object)a == null) || ((object)b == null))
                return (object)a == (object)b;

            return a.Equals(b);
        }

        /// <summary>
        /// Overloads != operator.
        /// </summary>
        /// <param name="a">LockModeValue to be compared</param>
        /// <param name="b">LockModeValue to be compared</param>
        /// <returns>true if and only of a and b are not semantically equal</returns>
        public static bool operator !=(LockModeValue a, LockModeValue b)
        {
            return !(a == b);
        }

        #endregion Operators
        #region Serialization

        /// <summary>
        /// Serializes this object to the writer.
        /// </summary>
        /// <param name="writer">the binary writer to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The message body is the lock mode enum alone, written by WriteEnum;
            // ParseBinaryStream reads it back with ReadEnum of the same type.
            try
            {
                /// Serialize LockMode
                CalrivoSerializeRoot.WriteEnum<LockMode>(this.lockMode, writer);

                return;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parses this object on the specified stream.
        /// </summary>
        /// <param name="reader">the binary reader to use</param>
        /// <param name="count">the number of bytes to parse</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The count argument is unused; exactly one enum value is consumed from the reader.
            try
            {
                /// Unpack LockMode
                this.lockMode = (LockMode)CalrivoSerializeRoot.ReadEnum<LockMode>(reader);

                // Parsed_Ok is set only after the enum was read successfully.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The error status is recorded before rethrowing so callers can still inspect it.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Serialization
    }
    /// <summary>
    /// This message is used to turn the laser pointer on or off.
    /// </summary>
    [DataAttribute]
    internal class LaserPointerValue : DeviceValueType
    {
        #region Fields

        private LaserPointer laserPointer;

        /// <summary>
        /// The type identifier of this message.
        /// </summary>
        public const ushort TypeCode = 5326;

        #endregion Fields
        #region Constructors

        /// <summary>
        /// Creates an instance of LaserPointerValue.
        /// </summary>
        public LaserPointerValue() 
        {
            // A new instance defaults to Off.
            this.laserPointer = LaserPointer.Off;
        }

        /// <summary>
        /// Creates an instance of LaserPointerValue.
        /// </summary>
        /// <param name="laserPointer">the laser pointer state</param>
        public LaserPointerValue(LaserPointer laserPointer) 
        {
            this.laserPointer = laserPointer;
        }

        #endregion Constructors

        #region Properties

        /// <summary>
        /// Gets or sets the laser pointer state.
        /// </summary>
        public LaserPointer LaserPointer
        {
            get { return this.laserPointer; }
            set { this.laserPointer = value; }
        }

        #endregion Properties
        /// <summary>
        /// Gets the type identifier.
        /// </summary>
        public override UInt16 Type_Id { get { return TypeCode; } }

        #region Operators
        /// <summary>
        /// Provides a hash function for LaserPointerValue
        /// </summary>
        /// <returns>hash value for this message.</returns>
        public override int GetHashCode()
        {
            // A constant hash stays consistent with Equals at the cost of hashed lookup speed.
            return 0;
        }

        /// <summary>
        /// Will check the equality of two LaserPointerValue messages.
        /// </summary>
        /// <param name="obj">LaserPointerValue to compare</param>
        /// <returns>true if equal, false otherwise</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Objects of other runtime types fall back to the base class comparison.
            if (obj.GetType() != typeof(LaserPointerValue))
                return base.Equals(obj);

            LaserPointerValue other = (LaserPointerValue)obj;

            if (!this.laserPointer.Equals(other.laserPointer))
               return false;

            return true;
        }

        /// <summary>
        /// Overloads == operator.
        /// </summary>
        /// <param name="a">LaserPointerValue to be compared</param>
        /// <param name="b">LaserPointerValue to be compared</param>
        /// <returns>true if and only of a and b are semantically equal</returns>
        public static bool operator ==(LaserPointerValue a, LaserPointerValue b)
        {
            // The object casts make a null check by reference, avoiding recursion into this
            // operator.
            if (((object)a == null) || ((object)b == null))
                return (object)a == (object)b;

            return a.Equals(b);
        }

        /// <summary>
        /// Overloads != operator.
        /// </summary>
        /// <param name="a">LaserPointerValue to be compared</param>
        /// <param name="b">LaserPointerValue to be compared</param>
        /// <returns>true if and only of a and b are not semantically equal</returns>
        public static bool operator !=(LaserPointerValue a, LaserPointerValue b)
        {
            return !(a == b);
        }

        #endregion Operators
        #region Serialization

        /// <summary>
        /// Serializes this object to the writer.
        /// </summary>
        /// <param name="writer">the binary writer to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The message body is the laser pointer enum alone; ParseBinaryStream reads the same
            // enum type back.
            try
            {
                /// Serialize LaserPointer
                CalrivoSerializeRoot.WriteEnum<LaserPointer>(this.laserPointer, writer);

                return;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parses this object on the specified stream.
        /// </summary>
        /// <param name="reader">the binary reader to use</param>
        /// <param name="count">the number of bytes to parse</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The count argument is unused; exactly one enum value is consumed.
            try
            {
                /// Unpack LaserPointer
                this.laserPointer = (LaserPointer)CalrivoSerializeRoot.ReadEnum<LaserPointer>(reader);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The error status is recorded before rethrowing, so the failure stays visible on
                // the object.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Serialization
    }
    /// <summary>
    /// This message carries a horizontal and a vertical value.
    /// </summary>
    [DataAttribute]
    internal class DualAxisValue : DeviceValueType
    {
        #region Fields

        private TD64 horizontal;
        private TD64 vertical;

        /// <summary>
        /// The type identifier of this message.
        /// </summary>
        public const ushort TypeCode = 3585;

        #endregion Fields
        #region Constructors

        /// <summary>
        /// Creates an instance of DualAxisValue.
        /// </summary>
        public DualAxisValue() 
        {
            this.horizontal = new TD64();
            this.vertical = new TD64();
        }

        /// <summary>
        /// Creates an instance of DualAxisValue.
        /// </summary>
        /// <param name="ha">the horizontal value</param>
        /// <param name="va">the vertical value</param>
        public DualAxisValue(TD64 ha, TD64 va) 
        {
            // The values are stored as given, with no null check; a null value makes Equals or
            // ToBinaryStream throw later.
            this.horizontal = ha;
            this.vertical = va;
        }

        #endregion Constructors

        #region Properties

        /// <summary>
        /// Gets or sets the horizontal value.
        /// </summary>
        public TD64 Horizontal
        {
            get { return this.horizontal; }
            set { this.horizontal = value; }
        }

        /// <summary>
        /// Gets or sets the vertical value.
        /// </summary>
        public TD64 Vertical
        {
            get { return this.vertical; }
            set { this.vertical = value; }
        }

        #endregion Properties
        /// <summary>
        /// Gets the type identifier.
        /// </summary>
        public override UInt16 Type_Id { get { return TypeCode; } }

        #region Operators
        /// <summary>
        /// Provides a hash function for DualAxisValue
        /// </summary>
        /// <returns>hash value for this message.</returns>
        public override int GetHashCode()
        {
            // A constant hash stays consistent with Equals but gives no spread in hashed
            // collections.
            return 0;
        }

        /// <summary>
        /// Will check the equality of two DualAxisValue messages.
        /// </summary>
        /// <param name="obj">DualAxisValue to compare</param>
        /// <returns>true if equal, false otherwise</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Objects of other runtime types fall back to the base class comparison.
            if (obj.GetType() != typeof(DualAxisValue))
                return base.Equals(obj);

            DualAxisValue other = (DualAxisValue)obj;

            if (!this.horizontal.Equals(other.horizontal))
               return false;

            if (!this.vertical.Equals(other.vertical))
               return false;

            return true;
        }

        /// <summary>
        /// Overloads == operator.
        /// </summary>
        /// <param name="a">DualAxisValue to be compared</param>
        /// <param name="b">DualAxisValue to be compared</param>
        /// <returns>true if and only of a and b are semantically equal</returns>
        public static bool operator ==(DualAxisValue a, DualAxisValue b)
        {
            // The object casts compare nulls by reference, avoiding recursion into this operator.
            if (((object)a == null) || ((object)b == null))
                return (object)a == (object)b;

            return a.Equals(b);
        }

        /// <summary>
        /// Overloads != operator.
        /// </summary>
        /// <param name="a">DualAxisValue to be compared</param>
        /// <param name="b">DualAxisValue to be compared</param>
        /// <returns>true if and only of a and b are not semantically equal</returns>
        public static bool operator !=(DualAxisValue a, DualAxisValue b)
        {
            return !(a == b);
        }

        #endregion Operators
        #region Serialization

        /// <summary>
        /// Serializes this object to the writer.
        /// </summary>
        /// <param name="writer">the binary writer to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Horizontal is written before vertical; ParseBinaryStream relies on this order.
            try
            {
                /// Serialize Horizontal
                this.horizontal.ToBinaryStream(writer);

                /// Serialize Vertical
                this.vertical.ToBinaryStream(writer);

                return;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parses this object on the specified stream.
        /// </summary>
        /// <param name="reader">the binary reader to use</param>
        /// <param name="count">the number of bytes to parse</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The read order matches ToBinaryStream: horizontal first, then vertical. The count
            // argument is unused.
            try
            {
                /// Unpack Horizontal
                Globals.UnPack(reader, out this.horizontal);

                /// Unpack Vertical
                Globals.UnPack(reader, out this.vertical);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The error status is recorded before rethrowing; horizontal may already hold a
                // new value if reading vertical failed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Serialization
    }
}
