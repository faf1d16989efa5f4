namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function getIntrinsicCameraProperties.
  /// This returns the projection used to render images on this camera, and the intrinsic
  /// camera properties that are used with that projection. In camera intrinsics, we have
  /// seen two types:  pinhole camera with a distortion model and fisheye.  This function
  /// is intended to bring in these projection variations.
  /// </summary>
  /// <summary>
  /// The default Request ID of this request.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Request()]
  internal class GetIntrinsicCameraPropertiesRequest : Brimeto.Types.Devices.DeviceRequest<GetIntrinsicCameraPropertiesRequest> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Sensor cameraId_Backing;

    /// <summary>
    ///       The default Request ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 27;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public GetIntrinsicCameraPropertiesRequest() {
      // Sensor.None is the default, so a request built with the parameterless constructor names no
      // camera until CameraId is set.
      this.cameraId_Backing = Sensor.None;
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="cameraId">A reference to which camera (ie, wide angle camera or plummet camera)
    /// to retrieve the properties for.</param>
    public GetIntrinsicCameraPropertiesRequest(Sensor cameraId) {
      this.cameraId_Backing = cameraId;
    }

    /// <summary>
    /// A reference to any enumeration of which camera.
    /// </summary>
    public Sensor CameraId {
      get {
        return this.cameraId_Backing;
      }
      set {
        this.cameraId_Backing = value;
      }
    }

    [global::System.ComponentModel.DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    public override byte Func_Id {
      get {
        return FunctionCode;
      }
    }

    public override string Func_Name {
      get {
        return "GetIntrinsicCameraProperties";
      }
    }

    public override byte Func_InterfaceId {
      get {
        // This request is the group's anchor. Its own function code serves as the interface ID for
        // all the other messages here.
        return FunctionCode;
      }
    }

    public override Brimeto.Types.TU16 DefaultTimeOut {
      get {
        return ((Brimeto.Types.TU16)(ushort)(0));
      }
    }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // The camera is sent as an enum through the shared serializer. ReadEnum in ParseBinaryStream
      // must use the same encoding.
      Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId_Backing, writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is ignored. Only the single enum value is read.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The result of ReadEnum is cast to Sensor. If the device sends a number that is not a
      // declared member, it is kept as it is and not rejected.
      this.cameraId_Backing = ((Sensor)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Sensor>(reader)));
      this.Parsed = Brimeto.Types.ParsedStatus.Complete;
      }
      catch (System.Exception e) {
        // Parsed is marked as failed before the exception propagates.
        this.Parsed = Brimeto.Types.ParsedStatus.Failed;
        throw;
      }
      finally {
      }
    }
  }
}
