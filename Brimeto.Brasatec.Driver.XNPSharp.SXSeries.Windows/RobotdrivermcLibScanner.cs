/*
 * Defines value types for scan progress, a sweep value, 3D coordinates, RGB colors, colored points
 * and point clouds. Each derives from DeviceValueType and reports a fixed type id from 3586 to
 * 3591. ScanProgress overrides only parsing, PointColor and ColoredPoint override only writing,
 * ScanSweep and PointCloud override both, and Coordinate3D overrides neither. Composite types
 * write by calling their members' ToBinaryStream in field order, and parsers set the inherited
 * Parsed status to Complete or, on an exception, to Failed before rethrowing. Equality compares
 * fields one by one, and every hash code is the constant zero.
 */
namespace DeviceMessages
{
    /// <summary>
    /// Holds four TU32 values read from a stream: points scanned, predicted points, elapsed time
    /// and predicted duration. ToBinaryStream is not overridden, so writing uses whatever
    /// DeviceValueType provides.
    /// </summary>
    [Brimeto.Types.DataAttribute()]
    class ScanProgress : Brimeto.Types.Devices.DeviceValueType
    {
        
        Brimeto.Types.TU32 pointsScanned;
        
        Brimeto.Types.TU32 predictedPoints;
        
        Brimeto.Types.TU32 elapsedTime;
        
        Brimeto.Types.TU32 predictedDuration;
        
        /// <summary>
        /// Holds the same number that Type_Id returns. Type_Id repeats the literal instead of
        /// reading this constant, so both must be changed together.
        /// </summary>
        public const ushort ProgressTypeId = 3586;
        
        /// <summary>
        /// Gives each field a newly constructed TU32 so an unparsed instance still has a value for
        /// every property.
        /// </summary>
        public ScanProgress()
        {
            this.pointsScanned = new Brimeto.Types.TU32();
            this.predictedPoints = new Brimeto.Types.TU32();
            this.elapsedTime = new Brimeto.Types.TU32();
            this.predictedDuration = new Brimeto.Types.TU32();
        }
        
        /// <summary>
        /// Stores the arguments as given, unchecked, in the order scanned, predicted points,
        /// elapsed, predicted duration.
        /// </summary>
        public ScanProgress(Brimeto.Types.TU32 nrOfPointsScanned, Brimeto.Types.TU32 predictedNrOfPoints, Brimeto.Types.TU32 timeElapsed, Brimeto.Types.TU32 predictedDuration)
        {
            this.pointsScanned = nrOfPointsScanned;
            this.predictedPoints = predictedNrOfPoints;
            this.elapsedTime = timeElapsed;
            this.predictedDuration = predictedDuration;
        }
        
        public Brimeto.Types.TU32 PointsScanned
        {
            get
            {
                return this.pointsScanned;
            }
            set
            {
                this.pointsScanned = value;
            }
        }
        
        public Brimeto.Types.TU32 PredictedPoints
        {
            get
            {
                return this.predictedPoints;
            }
            set
            {
                this.predictedPoints = value;
            }
        }
        
        public Brimeto.Types.TU32 ElapsedTime
        {
            get
            {
                return this.elapsedTime;
            }
            set
            {
                this.elapsedTime = value;
            }
        }
        
        public Brimeto.Types.TU32 PredictedDuration
        {
            get
            {
                return this.predictedDuration;
            }
            set
            {
                this.predictedDuration = value;
            }
        }
        
        /// <summary>
        /// Must match ProgressTypeId. Each type in this file returns a distinct id.
        /// </summary>
        public override ushort Type_Id
        {
            get
            {
                return 3586;
            }
        }
        
        /// <summary>
        /// A constant hash is consistent with Equals, because equal instances trivially share it.
        /// It also stays stable when the setters mutate fields.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Equality is by exact runtime type. Any other type, including a subclass, is handed to
        /// base.Equals. Two ScanProgress values match only if all four fields are equal under
        /// TU32.Equals, checked in declaration order and stopping at the first difference.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(ScanProgress))
            {
                return base.Equals(obj);
            }
            ScanProgress other = (ScanProgress)obj;
            if (!this.pointsScanned.Equals(other.pointsScanned))
            {
                return false;
            }
            if (!this.predictedPoints.Equals(other.predictedPoints))
            {
                return false;
            }
            if (!this.elapsedTime.Equals(other.elapsedTime))
            {
                return false;
            }
            if (!this.predictedDuration.Equals(other.predictedDuration))
            {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// The casts to object keep the null checks from recursing into this operator. Two nulls
        /// are equal, a null left side is unequal, and a null right side reaches Equals, which
        /// returns false.
        /// </summary>
        public static bool operator ==(ScanProgress a, ScanProgress b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        /// <summary>
        /// Defined as the negation of ==, so it inherits the same null handling.
        /// </summary>
        public static bool operator !=(ScanProgress a, ScanProgress b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Reads the fields in the fixed order points scanned, predicted points, elapsed time,
        /// predicted duration, and does not consult count. Reordering these calls changes which
        /// stream value lands in which field.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Brimeto.Types.Globals.UnPack(reader, out this.pointsScanned);
                Brimeto.Types.Globals.UnPack(reader, out this.predictedPoints);
                Brimeto.Types.Globals.UnPack(reader, out this.elapsedTime);
                Brimeto.Types.Globals.UnPack(reader, out this.predictedDuration);
                // Set only after all four reads have returned.
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                // Records Failed on the base object, then rethrows with throw; so the caller sees
                // the original exception and stack trace.
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Wraps one TU32 sweep value under id 3588 and overrides both writing and reading. The
    /// Obsolete attribute makes the compiler warn at every use.
    /// </summary>
    [System.ObsoleteAttribute()]
    [Brimeto.Types.DataAttribute()]
    class ScanSweep : Brimeto.Types.Devices.DeviceValueType
    {
        
        /// <summary>
        /// This single field is the whole serialized content of the type.
        /// </summary>
        Brimeto.Types.TU32 sweep;
        
        public const ushort SweepTypeId = 3588;
        
        public ScanSweep()
        {
            this.sweep = new Brimeto.Types.TU32();
        }
        
        /// <summary>
        /// Keeps the argument as given.
        /// </summary>
        public ScanSweep(Brimeto.Types.TU32 scanSweep)
        {
            this.sweep = scanSweep;
        }
        
        public Brimeto.Types.TU32 Sweep
        {
            get
            {
                return this.sweep;
            }
            set
            {
                this.sweep = value;
            }
        }
        
        /// <summary>
        /// Must match SweepTypeId, which is not read here.
        /// </summary>
        public override ushort Type_Id
        {
            get
            {
                return 3588;
            }
        }
        
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Uses the same exact-type rule as the other types: non-ScanSweep objects go to
        /// base.Equals, otherwise the single sweep field decides.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(ScanSweep))
            {
                return base.Equals(obj);
            }
            ScanSweep other = (ScanSweep)obj;
            if (!this.sweep.Equals(other.sweep))
            {
                return false;
            }
            return true;
        }
        
        public static bool operator ==(ScanSweep a, ScanSweep b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        public static bool operator !=(ScanSweep a, ScanSweep b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Writes only the sweep field, the same single field that ParseBinaryStream reads back.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.sweep.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Only rethrows, keeping the stack trace. Unlike parsing, a write failure changes
                // no status.
                throw;
            }
        }
        
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // Reads exactly one TU32 regardless of count.
                Brimeto.Types.Globals.UnPack(reader, out this.sweep);
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                // Failed is recorded before the exception propagates, so the caller can inspect
                // Parsed afterwards.
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    /// Holds three TD32 components under id 3589. It overrides neither ToBinaryStream nor
    /// ParseBinaryStream, so ColoredPoint's call to location.ToBinaryStream runs the implementation
    /// inherited from DeviceValueType.
    /// </summary>
    [Brimeto.Types.DataAttribute()]
    class Coordinate3D : Brimeto.Types.Devices.DeviceValueType
    {
        
        Brimeto.Types.TD32 x;
        
        Brimeto.Types.TD32 y;
        
        Brimeto.Types.TD32 z;
        
        public const ushort CoordinateTypeId = 3589;
        
        public Coordinate3D()
        {
            this.x = new Brimeto.Types.TD32();
            this.y = new Brimeto.Types.TD32();
            this.z = new Brimeto.Types.TD32();
        }
        
        /// <summary>
        /// Stores the components as given, with no checks.
        /// </summary>
        public Coordinate3D(Brimeto.Types.TD32 x, Brimeto.Types.TD32 y, Brimeto.Types.TD32 z)
        {
            this.x = x;
            this.y = y;
            this.z = z;
        }
        
        public Brimeto.Types.TD32 X
        {
            get
            {
                return this.x;
            }
            set
            {
                this.x = value;
            }
        }
        
        public Brimeto.Types.TD32 Y
        {
            get
            {
                return this.y;
            }
            set
            {
                this.y = value;
            }
        }
        
        public Brimeto.Types.TD32 Z
        {
            get
            {
                return this.z;
            }
            set
            {
                this.z = value;
            }
        }
        
        public override ushort Type_Id
        {
            get
            {
                return 3589;
            }
        }
        
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Compares x, then y, then z, returning false at the first mismatch. An object of another
        /// exact type falls through to base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(Coordinate3D))
            {
                return base.Equals(obj);
            }
            Coordinate3D other = (Coordinate3D)obj;
            if (!this.x.Equals(other.x))
            {
                return false;
            }
            if (!this.y.Equals(other.y))
            {
                return false;
            }
            if (!this.z.Equals(other.z))
            {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Same null handling as the other == operators: both null is true, a null left side is
        /// false, and otherwise Equals decides.
        /// </summary>
        public static bool operator ==(Coordinate3D a, Coordinate3D b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        public static bool operator !=(Coordinate3D a, Coordinate3D b)
        {
            return !(a == b);
        }
    }
    
    /// <summary>
    /// Holds three TU8 channels under id 3590. It overrides only writing, so reading relies on
    /// DeviceValueType.
    /// </summary>
    [Brimeto.Types.DataAttribute()]
    class PointColor : Brimeto.Types.Devices.DeviceValueType
    {
        
        Brimeto.Types.TU8 red;
        
        Brimeto.Types.TU8 green;
        
        Brimeto.Types.TU8 blue;
        
        public const ushort ColorTypeId = 3590;
        
        public PointColor()
        {
            this.red = new Brimeto.Types.TU8();
            this.green = new Brimeto.Types.TU8();
            this.blue = new Brimeto.Types.TU8();
        }
        
        /// <summary>
        /// The parameters map in order: r to red, g to green, b to blue.
        /// </summary>
        public PointColor(Brimeto.Types.TU8 r, Brimeto.Types.TU8 g, Brimeto.Types.TU8 b)
        {
            this.red = r;
            this.green = g;
            this.blue = b;
        }
        
        public Brimeto.Types.TU8 Red
        {
            get
            {
                return this.red;
            }
            set
            {
                this.red = value;
            }
        }
        
        public Brimeto.Types.TU8 Green
        {
            get
            {
                return this.green;
            }
            set
            {
                this.green = value;
            }
        }
        
        public Brimeto.Types.TU8 Blue
        {
            get
            {
                return this.blue;
            }
            set
            {
                this.blue = value;
            }
        }
        
        public override ushort Type_Id
        {
            get
            {
                return 3590;
            }
        }
        
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Two colors are equal only when red, green and blue all match under TU8.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(PointColor))
            {
                return base.Equals(obj);
            }
            PointColor other = (PointColor)obj;
            if (!this.red.Equals(other.red))
            {
                return false;
            }
            if (!this.green.Equals(other.green))
            {
                return false;
            }
            if (!this.blue.Equals(other.blue))
            {
                return false;
            }
            return true;
        }
        
        public static bool operator ==(PointColor a, PointColor b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        public static bool operator !=(PointColor a, PointColor b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Writes in the order red, green, blue. Reordering these calls changes which channel
        /// occupies each position in the output.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.red.ToBinaryStream(writer);
                this.green.ToBinaryStream(writer);
                this.blue.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // Only rethrows; no status is recorded for write failures.
                throw;
            }
        }
    }
    
    /// <summary>
    /// Pairs a Coordinate3D location with a PointColor under id 3587. It is the element type stored
    /// in PointCloud.
    /// </summary>
    [Brimeto.Types.DataAttribute()]
    class ColoredPoint : Brimeto.Types.Devices.DeviceValueType
    {
        
        Coordinate3D location;
        
        PointColor color;
        
        public const ushort PointTypeId = 3587;
        
        /// <summary>
        /// Creates its own default Coordinate3D and PointColor, so a new point has non-null parts
        /// whose components are default TD32 and TU8 values.
        /// </summary>
        public ColoredPoint()
        {
            this.location = new Coordinate3D();
            this.color = new PointColor();
        }
        
        /// <summary>
        /// Keeps the given references. Because both types are classes, later changes made through
        /// coord's or color's setters are visible through this point.
        /// </summary>
        public ColoredPoint(Coordinate3D coord, PointColor color)
        {
            this.location = coord;
            this.color = color;
        }
        
        public Coordinate3D Location
        {
            get
            {
                return this.location;
            }
            set
            {
                this.location = value;
            }
        }
        
        public PointColor Color
        {
            get
            {
                return this.color;
            }
            set
            {
                this.color = value;
            }
        }
        
        public override ushort Type_Id
        {
            get
            {
                return 3587;
            }
        }
        
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Equality is nested: the calls to Equals(object) reach the overrides in Coordinate3D and
        /// PointColor, so two points are equal only when all three coordinates and all three
        /// channels match.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(ColoredPoint))
            {
                return base.Equals(obj);
            }
            ColoredPoint other = (ColoredPoint)obj;
            if (!this.location.Equals((object)other.location))
            {
                return false;
            }
            if (!this.color.Equals((object)other.color))
            {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// The casts to object keep the null checks from re-entering this operator.
        /// </summary>
        public static bool operator ==(ColoredPoint a, ColoredPoint b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        public static bool operator !=(ColoredPoint a, ColoredPoint b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Writes the location's output immediately followed by the color's. This method adds
        /// nothing between or around them, so the color's red, green and blue writes follow
        /// whatever Coordinate3D's inherited ToBinaryStream emitted.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.location.ToBinaryStream(writer);
                this.color.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
    }
    
    /// <summary>
    /// Holds the points as one TArray&lt;ColoredPoint&gt; under id 3591 and both writes and reads
    /// that array as a single unit.
    /// </summary>
    [Brimeto.Types.DataAttribute()]
    class PointCloud : Brimeto.Types.Devices.DeviceValueType
    {
        
        Brimeto.Types.TArray<ColoredPoint> points;
        
        public const ushort CloudTypeId = 3591;
        
        public PointCloud()
        {
            this.points = new Brimeto.Types.TArray<ColoredPoint>();
        }
        
        /// <summary>
        /// Stores the given TArray as is.
        /// </summary>
        public PointCloud(Brimeto.Types.TArray<ColoredPoint> data)
        {
            this.points = data;
        }
        
        /// <summary>
        /// Converts between the stored TArray and a plain ColoredPoint[] through TArray's explicit
        /// conversions, in both directions.
        /// </summary>
        public ColoredPoint[] Points
        {
            get
            {
                return ((ColoredPoint[])(this.points));
            }
            set
            {
                this.points = ((Brimeto.Types.TArray<ColoredPoint>)(value));
            }
        }
        
        public override ushort Type_Id
        {
            get
            {
                return 3591;
            }
        }
        
        public override int GetHashCode()
        {
            return 0;
        }
        
        /// <summary>
        /// Two clouds are equal exactly when TArray&lt;ColoredPoint&gt;.Equals says their arrays
        /// are.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(PointCloud))
            {
                return base.Equals(obj);
            }
            PointCloud other = (PointCloud)obj;
            if (!this.points.Equals(other.points))
            {
                return false;
            }
            return true;
        }
        
        public static bool operator ==(PointCloud a, PointCloud b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals((object)b);
        }
        
        public static bool operator !=(PointCloud a, PointCloud b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// Hands the whole array to TArray.ToBinaryStream; this method writes nothing of its own.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.points.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Replaces the points field with the TArray that Globals.UnPack reads and ignores count,
        /// as the other parsers here do. Parsed becomes Complete on success, or Failed before the
        /// exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                Brimeto.Types.Globals.UnPack(reader, out this.points);
                base.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                base.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
}
