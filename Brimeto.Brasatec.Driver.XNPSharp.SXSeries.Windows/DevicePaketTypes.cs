using System;
using System.IO;
using System.Linq;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  //*******************************************************************************
  /// <summary>
  /// Data Value Type for the extrinsic calibration of a camera
  /// </summary>
  [Data]
  internal class CameraCalibration2 : DeviceValueType
  {
    /// <summary>
    /// Default constructor
    /// </summary>
    public CameraCalibration2()
    {
      // By default the camera id is Sensor.None, the zoom factor is 1, and both poses are default
      // Pose instances. Equals and ToBinaryStream dereference every field, so no field starts out
      // null.
      this.cameraId = Sensor.None;
      this.zoomFactor = new TU8((byte)1);
      this.cameraToTelescope = new Pose();
      this.telescopeToAlidade = new Pose();
    }

    /// <summary>
    /// Constructor that initializes the object.
    /// </summary>
    public CameraCalibration2(Sensor cameraId, TU8 zoomFactor, Pose cameraToTelescope, Pose telescopeToAlidade)
    {
      // The arguments are stored as given, with no null check. A null pose or zoom factor here
      // throws later in Equals or ToBinaryStream.
      this.cameraId = cameraId;
      this.zoomFactor = zoomFactor;
      this.cameraToTelescope = cameraToTelescope;
      this.telescopeToAlidade = telescopeToAlidade;
    }

    /// <summary>
    /// Gets/sets the ID of the camera.
    /// </summary>
    public Sensor CameraId
    {
      get
      {
        return this.cameraId;
      }
      set
      {
        this.cameraId = value;
      }
    }

    /// <summary>
    /// Gets/sets the current zoom factor for the camera. 
    /// The zoom factor affects spatial resolution and field of view.
    /// </summary>
    public TU8 ZoomFactor
    {
      get
      {
        return this.zoomFactor;
      }
      set
      {
        this.zoomFactor = value;
      }
    }

    /// <summary>
    /// Gets/sets the cameraToTelescope mivimextion
    /// </summary>
    public Pose CameraToTelescope
    {
      get
      {
        return this.cameraToTelescope;
      }
      set
      {
        this.cameraToTelescope = value;
      }
    }

    /// <summary>
    /// Gets/sets the telescopeToAlidade mivimextion
    /// </summary>
    public Pose TelescopeToAlidade
    {
      get
      {
        return this.telescopeToAlidade;
      }
      set
      {
        this.telescopeToAlidade = value;
      }
    }

    /// <summary>
    /// Identifies the data type ID associated with this class. This is assigned
    /// by a data type dictionary.
    /// </summary>
    public override UInt16 Type_Id { get { return CameraTypeId; } }

    /// <summary>
    /// ID defined in the data tables for this data type / device value.
    /// </summary>
    public const UInt16 CameraTypeId = 6925;

    /// <summary>
    /// Required for overridding Equals
    /// </summary>
    /// <returns></returns>
    public override int GetHashCode()
    {
      // A constant hash keeps GetHashCode consistent with the field-wise Equals, because equal
      // objects always hash alike. Every instance lands in the same bucket of a hash-based
      // collection.
      return 0;
    }
    /// <summary>
    /// Virtual equals
    /// </summary>
    /// <param name="obj"></param>
    /// <returns></returns>
    public override bool Equals(Object obj)
    {
      //Check for null and compare run-time types.
      if (obj == null)
      {
        return false;
      }
      else if (obj.GetType() != typeof(CameraCalibration2))
      {
        // Only an exact CameraCalibration2 run-time type gets a field-wise comparison. A derived
        // type or any other object is handed to the base comparison, so a subclass instance with
        // identical fields does not compare equal here.
        return base.Equals(obj);
      }
      else
      {
        CameraCalibration2 p = (CameraCalibration2)obj;
        // Each field is dereferenced on this side, so a null field on this instance throws
        // NullReferenceException instead of returning false.
        if (!this.cameraId.Equals(p.cameraId))
        {
          return false;
        }
        if (!this.zoomFactor.Equals(p.zoomFactor))
        {
          return false;
        }
        if (!this.cameraToTelescope.Equals(p.cameraToTelescope))
        {
          return false;
        }
        if (!this.telescopeToAlidade.Equals(p.telescopeToAlidade))
        {
          return false;
        }
        return true;
      }
    }

    /// <summary>
    /// Tests equality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">>Object 2</param>
    /// <returns></returns>
    public static bool operator ==(CameraCalibration2 a, CameraCalibration2 b)
    {
      // The reference check comes first. It makes two nulls compare equal and skips the field walk
      // when both sides are the same object.
      if (System.Object.ReferenceEquals(a, b))
      {
        return true;
      }

      // The casts to object stop this line from calling the overloaded operator again, which would
      // recurse without end.
      if (((object)a == null) || ((object)b == null))
      {
        return false;
      }

      return a.Equals(b);
    }

    /// <summary>
    /// Tests inequality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">Object 2</param>
    /// <returns></returns>
    public static bool operator !=(CameraCalibration2 a, CameraCalibration2 b)
    {
      // Inequality is defined through ==, so the two operators can never disagree.
      return !(a == b);
    }

    /// <summary>
    /// Print to stream in binary using current type specific
    /// serialization
    /// </summary>
    /// <param name="writer">Writer stream</param>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        // The write order here is the wire layout: camera id, zoom factor, camera-to-telescope
        // pose, then telescope-to-alidade pose. Any reader of this type has to consume the fields
        // in the same order, so reordering these lines changes the protocol.
        CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
        ((DeviceValueType)this.zoomFactor).ToBinaryStream(writer);
        this.cameraToTelescope.ToBinaryStream(writer);
        this.telescopeToAlidade.ToBinaryStream(writer);
      }
      catch (Exception)
      {
        // The exception is rethrown unchanged, keeping its stack trace. A partial write may
        // already be in the stream when this happens.
        throw;
      }
    }

    /// <summary>
    /// Together these four fields are the whole state: Equals compares them and ToBinaryStream
    /// writes them.
    /// </summary>
    Sensor cameraId;
    TU8 zoomFactor;
    Pose cameraToTelescope;
    Pose telescopeToAlidade;
  }


  //*******************************************************************************
  /// <summary>
  /// Data Value Type for a camera calibration set
  /// </summary>
  [Data]
  internal class CalibrationSet : DeviceValueType
  {
    /// <summary>
    /// Default constructor
    /// </summary>
    public CalibrationSet()
    {
      // The default set holds default intrinsics and a default extrinsic calibration, so both
      // parts are non-null for Equals and serialization.
      this.intrinsic = new CameraIntrinsics2();
      this.extrinsic = new CameraCalibration2();
    }

    /// <summary>
    /// Constructor that initializes the object.
    /// </summary>
    public CalibrationSet(CameraIntrinsics2 intrinsic, CameraCalibration2 extrinsic)
    {
      // The two arguments are kept as given. A null part makes Equals and ToBinaryStream throw.
      this.intrinsic = intrinsic;
      this.extrinsic = extrinsic;
    }

    /// <summary>
    /// Gets/sets the camera calibration intrinsics
    /// </summary>
    public CameraIntrinsics2 Intrinsic
    {
      get
      {
        return this.intrinsic;
      }
      set
      {
        this.intrinsic = value;
      }
    }

    /// <summary>
    /// Gets/sets the camera calibration extrinics
    /// </summary>
    public CameraCalibration2 Extrinsic
    {
      get
      {
        return this.extrinsic;
      }
      set
      {
        this.extrinsic = value;
      }
    }

    /// <summary>
    /// Identifies the data type ID associated with this class. This is assigned
    /// by a data type dictionary.
    /// </summary>
    public override UInt16 Type_Id { get { return CalibrationSetTypeId; } }

    /// <summary>
    /// ID defined in the data tables for this data type / device value.
    /// </summary>
    public const UInt16 CalibrationSetTypeId = 6913;

    /// <summary>
    /// Required for overridding Equals
    /// </summary>
    /// <returns></returns>
    public override int GetHashCode()
    {
      return 0;
    }
    /// <summary>
    /// Virtual equals
    /// </summary>
    /// <param name="obj"></param>
    /// <returns></returns>
    public override bool Equals(Object obj)
    {
      //Check for null and compare run-time types.
      if (obj == null)
      {
        return false;
      }
      else if (obj.GetType() != typeof(CalibrationSet))
      {
        // A non-CalibrationSet argument, including a subclass, falls back to the base comparison.
        return base.Equals(obj);
      }
      else
      {
        CalibrationSet p = (CalibrationSet)obj;
        // Both parts are compared with their own Equals, so equality is deep and follows the rules
        // of those types.
        if (!this.intrinsic.Equals(p.intrinsic))
        {
          return false;
        }
        if (!this.extrinsic.Equals(p.extrinsic))
        {
          return false;
        }
        return true;
      }
    }

    /// <summary>
    /// Tests equality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">>Object 2</param>
    /// <returns></returns>
    public static bool operator ==(CalibrationSet a, CalibrationSet b)
    {
      if (System.Object.ReferenceEquals(a, b))
      {
        return true;
      }

      if (((object)a == null) || ((object)b == null))
      {
        return false;
      }

      return a.Equals(b);
    }

    /// <summary>
    /// Tests inequality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">Object 2</param>
    /// <returns></returns>
    public static bool operator !=(CalibrationSet a, CalibrationSet b)
    {
      return !(a == b);
    }

    /// <summary>
    /// Print to stream in binary using current type specific
    /// serialization
    /// </summary>
    /// <param name="writer">Writer stream</param>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        // The intrinsics are written before the extrinsics. ParseBinaryStream unpacks them in the
        // same order, and the two methods must change together.
        this.intrinsic.ToBinaryStream(writer);
        this.extrinsic.ToBinaryStream(writer);
      }
      catch (Exception)
      {
        throw;
      }
    }

    /// <summary>
    /// Parse from a binary stream using the type specific deserialization
    /// </summary>
    /// <param name="reader"> </param>
    /// <param name="count"></param> 
    public override void ParseBinaryStream(BinaryReader reader, Int32 count)
    {
      try
      {
        // The unpack order mirrors ToBinaryStream: intrinsics first, then the extrinsic
        // calibration. The count argument is not used to limit how much is read.
        Globals.UnPack(reader, out this.intrinsic);
        Globals.UnPack(reader, out this.extrinsic);
        // The set is marked Parsed only after both parts were unpacked without an exception.
        Parsed = ParsedStatus.Complete;
      }
      catch (Exception)
      {
        // On any failure the status becomes Error before the exception is rethrown. Fields
        // unpacked before the failure may already hold new values.
        this.Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    /// <summary>
    /// These two fields are the complete serialized and compared state of a calibration set.
    /// </summary>
    CameraIntrinsics2 intrinsic;
    CameraCalibration2 extrinsic;
  }


  //*******************************************************************************
  /// <summary>
  /// Data Value Type for the EDM calibration
  /// </summary>
  [Data]
  internal class EdmCalibration : DeviceValueType
  {
    /// <summary>
    /// Default constructor
    /// </summary>
    public EdmCalibration()
    {
      // The default pose keeps the field non-null, so Equals and ToBinaryStream can dereference
      // it.
      this.edmToTelescope = new Pose();
    }

    /// <summary>
    /// Constructor that initializes the object.
    /// </summary>
    public EdmCalibration(Pose edmToTelescope)
    {
      // The pose is stored as given. A null pose makes Equals and ToBinaryStream throw.
      this.edmToTelescope = edmToTelescope;
    }

    /// <summary>
    /// Gets/sets the EDM to telescope mivimextion
    /// </summary>
    public Pose EdmToTelescope
    {
      get
      {
        return this.edmToTelescope;
      }
      set
      {
        this.edmToTelescope = value;
      }
    }

    /// <summary>
    /// Identifies the data type ID associated with this class. This is assigned
    /// by a data type dictionary.
    /// </summary>
    public override UInt16 Type_Id { get { return EdmCalibrationTypeId; } }

    /// <summary>
    /// ID defined in the data tables for this data type / device value.
    /// </summary>
    public const UInt16 EdmCalibrationTypeId = 6929;

    /// <summary>
    /// Required for overridding Equals
    /// </summary>
    /// <returns></returns>
    public override int GetHashCode()
    {
      return 0;
    }
    /// <summary>
    /// Virtual equals
    /// </summary>
    /// <param name="obj"></param>
    /// <returns></returns>
    public override bool Equals(Object obj)
    {
      //Check for null and compare run-time types.
      if (obj == null)
      {
        return false;
      }
      else if (obj.GetType() != typeof(EdmCalibration))
      {
        // Only an exact EdmCalibration type is compared field-wise. Anything else goes to the base
        // comparison.
        return base.Equals(obj);
      }
      else
      {
        EdmCalibration p = (EdmCalibration)obj;
        if (!this.edmToTelescope.Equals(p.edmToTelescope))
        {
          return false;
        }
        return true;
      }
    }

    /// <summary>
    /// Tests equality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">>Object 2</param>
    /// <returns></returns>
    public static bool operator ==(EdmCalibration a, EdmCalibration b)
    {
      if (System.Object.ReferenceEquals(a, b))
      {
        return true;
      }

      if (((object)a == null) || ((object)b == null))
      {
        return false;
      }

      return a.Equals(b);
    }

    /// <summary>
    /// Tests inequality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">Object 2</param>
    /// <returns></returns>
    public static bool operator !=(EdmCalibration a, EdmCalibration b)
    {
      return !(a == b);
    }

    /// <summary>
    /// Print to stream in binary using current type specific
    /// serialization
    /// </summary>
    /// <param name="writer">Writer stream</param>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        // The EDM calibration has a single pose on the wire, and ParseBinaryStream reads it back
        // in that one step.
        this.edmToTelescope.ToBinaryStream(writer);
      }
      catch (Exception)
      {
        throw;
      }
    }

    /// <summary>
    /// Parse from a binary stream using the type specific deserialization
    /// </summary>
    /// <param name="reader"> </param>
    /// <param name="count"></param> 
    public override void ParseBinaryStream(BinaryReader reader, Int32 count)
    {
      try
      {
        // Parsed is set only if unpacking the pose succeeded. Otherwise the catch sets Error and
        // rethrows.
        Globals.UnPack(reader, out this.edmToTelescope);
        Parsed = ParsedStatus.Failed;
      }
      catch (Exception)
      {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    Pose edmToTelescope;
  }


  //*******************************************************************************
  /// <summary>
  /// Data Value Type for the processed region of a camera sensor
  /// </summary>
  [Data]
  internal class SensorRegion : DeviceValueType
  {
    /// <summary>
    /// Default constructor
    /// </summary>
    public SensorRegion()
    {
      // Every size and offset starts as a default wrapper and the calibration as a default set, so
      // all seven fields are non-null.
      this.imageHeight = new TU16();
      this.imageWidth = new TU16();
      this.sourceColumn = new TS16();
      this.sourceRow = new TS16();
      this.sourceHeight = new TU16();
      this.sourceWidth = new TU16();
      this.cameraProperties = new CalibrationSet();
    }

    /// <summary>
    /// Constructor that initializes the object.
    /// </summary>
    public SensorRegion(TU16 imageHeight, TU16 imageWidth, TS16 sourceColumn, TS16 sourceRow, TU16 sourceHeight, TU16 sourceWidth, CalibrationSet cameraProperties)
    {
      // The arguments are kept as given with no range checks. Negative source offsets are
      // representable because column and row are signed 16-bit wrappers.
      this.imageHeight = imageHeight;
      this.imageWidth = imageWidth;
      this.sourceColumn = sourceColumn;
      this.sourceRow = sourceRow;
      this.sourceHeight = sourceHeight;
      this.sourceWidth = sourceWidth;
      this.cameraProperties = cameraProperties;
    }

    /// <summary>
    /// Gets/sets the height of the source image supplied to the camera. 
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

    /// <summary>
    /// Gets/sets the width of the source image supplied to the camera. 
    /// </summary>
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

    /// <summary>
    /// Gets/sets the column of the first pixel of the first row 
    /// of the source image to be processed.
    /// </summary>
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

    /// <summary>
    /// Gets/sets the row of the first pixel of the first row 
    /// of the source image to be processed.
    /// </summary>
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

    /// <summary>
    /// Gets/sets the height of the image region to be processed.
    /// For simple zooming, this is the height of the rectangular region of the source image to be processed. 
    /// The image will be processed rightwards and downwards for SourceWidth columns and SourceHeight rows.
    /// </summary>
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

    /// <summary>
    /// Gets/sets the width of the image region to be processed.
    /// For simple zooming, this is the width of the rectangular region of the source image to be processed. 
    /// The image will be processed rightwards and downwards for SourceWidth columns and SourceHeight rows.
    /// </summary>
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

    /// <summary>
    /// Gets/sets the camera calibration parameters
    /// </summary>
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

    /// <summary>
    /// Identifies the data type ID associated with this class. This is assigned
    /// by a data type dictionary.
    /// </summary>
    public override UInt16 Type_Id { get { return SensorRegionTypeId; } }

    /// <summary>
    /// ID defined in the data tables for this data type / device value.
    /// </summary>
    public const UInt16 SensorRegionTypeId = 6927;

    /// <summary>
    /// Required for overridding Equals
    /// </summary>
    /// <returns></returns>
    public override int GetHashCode()
    {
      return 0;
    }
    /// <summary>
    /// Virtual equals
    /// </summary>
    /// <param name="obj"></param>
    /// <returns></returns>
    public override bool Equals(Object obj)
    {
      //Check for null and compare run-time types.
      if (obj == null)
      {
        return false;
      }
      else if (obj.GetType() != typeof(SensorRegion))
      {
        // A non-SensorRegion argument, including a derived type, is compared by the base class
        // instead.
        return base.Equals(obj);
      }
      else
      {
        SensorRegion p = (SensorRegion)obj;
        // The fields are compared in the same order they are serialized. The first mismatch
        // returns false.
        if (!this.imageHeight.Equals(p.imageHeight))
        {
          return false;
        }
        if (!this.imageWidth.Equals(p.imageWidth))
        {
          return false;
        }
        if (!this.sourceColumn.Equals(p.sourceColumn))
        {
          return false;
        }
        if (!this.sourceRow.Equals(p.sourceRow))
        {
          return false;
        }
        if (!this.sourceHeight.Equals(p.sourceHeight))
        {
          return false;
        }
        if (!this.sourceWidth.Equals(p.sourceWidth))
        {
          return false;
        }
        // The calibration comparison recurses into CalibrationSet.Equals, so the intrinsics and
        // extrinsics of both regions must match as well.
        if (!this.cameraProperties.Equals(p.cameraProperties))
        {
          return false;
        }
        return true;
      }
    }

    /// <summary>
    /// Tests equality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">>Object 2</param>
    /// <returns></returns>
    public static bool operator ==(SensorRegion a, SensorRegion b)
    {
      if (System.Object.ReferenceEquals(a, b))
      {
        return true;
      }

      if (((object)a == null) || ((object)b == null))
      {
        return false;
      }

      return a.Equals(b);
    }

    /// <summary>
    /// Tests inequality
    /// </summary>
    /// <param name="a">Object 1</param>
    /// <param name="b">Object 2</param>
    /// <returns></returns>
    public static bool operator !=(SensorRegion a, SensorRegion b)
    {
      return !(a == b);
    }

    /// <summary>
    /// Print to stream in binary using current type specific
    /// serialization
    /// </summary>
    /// <param name="writer">Writer stream</param>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        ((DeviceValueType)this.imageHeight).ToBinaryStream(writer);
        ((DeviceValueType)this.imageWidth).ToBinaryStream(writer);
        ((DeviceValueType)this.sourceColumn).ToBinaryStream(writer);
        ((DeviceValueType)this.sourceRow).ToBinaryStream(writer);
        ((DeviceValueType)this.sourceHeight).ToBinaryStream(writer);
        ((DeviceValueType)this.sourceWidth).ToBinaryStream(writer);
        // The nested calibration set is written last, after the six size and offset values.
        this.cameraProperties.ToBinaryStream(writer);
      }
      catch (Exception)
      {
        throw;
      }
    }

    /// <summary>
    /// The image size is unsigned, and the source origin is signed while its extent is unsigned.
    /// These types fix the binary widths used on the wire.
    /// </summary>
    TU16 imageHeight;
    TU16 imageWidth;
    TS16 sourceColumn;
    TS16 sourceRow;
    TU16 sourceHeight;
    TU16 sourceWidth;
    CalibrationSet cameraProperties;
  }
} // namespace
