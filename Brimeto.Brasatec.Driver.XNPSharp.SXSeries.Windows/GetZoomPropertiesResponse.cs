namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function getZoomProperties.
  /// This returns the set of zoom properties applied, if any, to each mega resolution
  /// image.  These properties can allow the user to correlate objects in one mega resolution
  /// image with another (eg, go from VGA pixels to mega resolution pixels).
  /// </summary>
  /// <summary>
  /// The default Response ID of this response.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Response()]
  internal class GetZoomPropertiesResponse : Brimeto.Types.Devices.DeviceResponse<GetZoomPropertiesResponse> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private CameraZoomSettings cameraZoomProperties_Backing;

    /// <summary>
    ///       The default Response ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 29;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public GetZoomPropertiesResponse() {
      // The default constructor allocates the settings so that the property is never null.
      this.cameraZoomProperties_Backing = new CameraZoomSettings();
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="cameraZoomProperties">The set of zoom properties applied, if any, to each mega resolution
    /// image. These properties can allow the user to correlate objects in one mega resolution
    /// image with another (eg, go from VGA pixels to mega resolution pixels).</param>
    public GetZoomPropertiesResponse(CameraZoomSettings cameraZoomProperties) {
      // The argument is stored as given. A null value makes ToBinaryStream throw.
      this.cameraZoomProperties_Backing = cameraZoomProperties;
    }

    /// <summary>
    /// The set of zoom properties applied, if any, to each mega resolution
    /// image. These properties can allow the user to correlate objects in one mega resolution
    /// image with another (eg, go from VGA pixels to mega resolution pixels).
    /// </summary>
    public CameraZoomSettings CameraZoomProperties {
      get {
        return this.cameraZoomProperties_Backing;
      }
      set {
        this.cameraZoomProperties_Backing = value;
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
        return "GetZoomProperties";
      }
    }

    public override byte Func_InterfaceId {
      get {
        // The interface ID is shared with GetIntrinsicCameraPropertiesRequest.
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

      // The payload is only the zoom settings structure, and it serializes itself.
      this.cameraZoomProperties_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is ignored. CameraZoomSettings decides how much to read.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // UnPack replaces the field through its out parameter.
      Brimeto.Types.Globals.UnPack(reader, out this.cameraZoomProperties_Backing);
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
