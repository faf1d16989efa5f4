namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function getZoomProperties.
  /// This returns the set of zoom properties applied, if any, to each mega resolution
  /// image.  These properties can allow the user to correlate objects in one mega resolution
  /// image with another (eg, go from VGA pixels to mega resolution pixels).
  /// </summary>
  /// <summary>
  /// The default Request ID of this request.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Request()]
  internal class GetZoomPropertiesRequest : Brimeto.Types.Devices.DeviceRequest<GetZoomPropertiesRequest> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Sensor cameraId_Backing;

    /// <summary>
    ///       The default Request ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 29;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public GetZoomPropertiesRequest() {
      // Sensor.None is the default. Set CameraId before sending to name a camera.
      this.cameraId_Backing = Sensor.None;
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="cameraId">A reference to which camera (ie, wide angle camera or plummet camera)
    /// to retrieve the properties for.</param>
    public GetZoomPropertiesRequest(Sensor cameraId) {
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
        return "GetZoomProperties";
      }
    }

    public override byte Func_InterfaceId {
      get {
        // The interface ID is function code 27, which this group shares.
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

      // The camera is written through the shared enum serializer. ParseBinaryStream must mirror
      // this with ReadEnum.
      Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId_Backing, writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is not used. One enum value makes up the whole payload.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The Sensor cast does not check the value against the declared members.
      this.cameraId_Backing = ((Sensor)(Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<Sensor>(reader)));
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
