namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function getIntrinsicCameraProperties.
  /// This returns the projection used to render images on this camera, and the intrinsic
  /// camera properties that are used with that projection. In camera intrinsics, we have
  /// seen two types:  pinhole camera with a distortion model and fisheye.  This function
  /// is intended to bring in these projection variations.
  /// </summary>
  /// <summary>
  /// The default Response ID of this response.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Response()]
  internal class GetIntrinsicCameraPropertiesResponse : Brimeto.Types.Devices.DeviceResponse<GetIntrinsicCameraPropertiesResponse> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private CameraIntrinsics2 intrinsicCamProperties_Backing;

    /// <summary>
    ///       The default Response ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 27;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public GetIntrinsicCameraPropertiesResponse() {
      // A fresh CameraIntrinsics2 is created so that the property is never null on a
      // default-constructed response.
      this.intrinsicCamProperties_Backing = new CameraIntrinsics2();
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="intrinsicCamProperties">Which camera projection is used for a specific camera
    /// (an enumerated value), and the parameters for that camera projection model. Includes values
    /// such as the focal length, which can be used for metric measurements.</param>
    public GetIntrinsicCameraPropertiesResponse(CameraIntrinsics2 intrinsicCamProperties) {
      // The argument is stored as given. A null here makes ToBinaryStream throw later.
      this.intrinsicCamProperties_Backing = intrinsicCamProperties;
    }

    /// <summary>
    /// Which camera projection is used for a specific camera
    /// (an enumerated value), and the parameters for that camera projection model. Includes values
    /// such as the focal length, which can be used for metric measurements.
    /// </summary>
    public CameraIntrinsics2 IntrinsicCamProperties {
      get {
        return this.intrinsicCamProperties_Backing;
      }
      set {
        this.intrinsicCamProperties_Backing = value;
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
        // Function code 27 is the shared interface ID for this message group.
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override Brimeto.Types.TU16 DefaultTimeOut {
      get {
        return ((Brimeto.Types.TU16)(ushort)(0));
      }
    }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // The whole payload is the intrinsics structure, and it serializes itself.
      this.intrinsicCamProperties_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is not used. The CameraIntrinsics2 decoder decides how many bytes to
    /// read.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The backing field is replaced by what UnPack produces through the out parameter.
      Brimeto.Types.Globals.UnPack(reader, out this.intrinsicCamProperties_Backing);
      this.Parsed = Brimeto.Types.ParsedStatus.Complete;
      }
      catch (System.Exception e) {
        // The failure status is set before the exception is rethrown.
        this.Parsed = Brimeto.Types.ParsedStatus.Failed;
        throw;
      }
      finally {
      }
    }
  }
}
