namespace DeviceMessages {

  /// <summary>
  /// An object of type ImageSensorConfiguration is a variable of type
  /// wrapping an array of CameraFocalPoints to be used with specific
  /// camera projections.
  /// </summary>
  /// <summary>
  /// The default ID of this object.   In some cases, a user may elect to use a decoding ID
  /// </summary>
  [System.Obsolete]
  [Brimeto.Types.Variable()]
  internal class ImageSensorConfigurationVariable : Brimeto.Types.Devices.VariableType {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TArray<CameraImageConfig> cfp_Backing;

    /// <summary>
    ///       The default Variable ID used during serialization or parsing.  It can also be retrieved from the
    ///       Variable_Id property.  It can also be overridden with a Decoding ID.
    ///       </summary>
    public const ushort VariableId = 6914;

    /// <summary>
    /// The default Constructor for this response.
    /// </summary>
    public ImageSensorConfigurationVariable() {
      // Starting with an empty array, not null, keeps serialization working on a default instance.
      this.cfp_Backing = new Brimeto.Types.TArray<CameraImageConfig>();
    }

    /// <summary>
    /// A constructor for this variable that requires all properties directly.
    /// </summary>
    public ImageSensorConfigurationVariable(Brimeto.Types.TArray<CameraImageConfig> imageSensorConfiguration) {
      this.cfp_Backing = imageSensorConfiguration;
    }

    /// <summary>
    /// One or more focal point entries, identified by CameraId, each containing an enumerated CameraProjection value and a native CameraFocalPoint
    /// structure that contains projection-dependent parameters suitable for full-resolution images.
    /// </summary>
    public CameraImageConfig[] ImageSensorConfiguration {
      get {
        // The getter relies on the TArray conversion to a plain array. Whether that conversion
        // copies is up to TArray.
        return ((CameraImageConfig[])(this.cfp_Backing));
      }
      set {
        // The setter goes through the explicit conversion from an array to TArray.
        this.cfp_Backing = ((Brimeto.Types.TArray<CameraImageConfig>)(value));
      }
    }

    public override ushort Variable_Id {
      get {
        return VariableId;
      }
    }

    public override ushort Category {
      get {
        // Category 16 is this variable's grouping value. It differs from the principal point and
        // register pair variables.
        return 16;
      }
    }

    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override int GetHashCode() {
      // A constant hash keeps equal instances hashing alike whatever the array holds, at the cost
      // of every instance landing in the same bucket.
      return 0;
    }

    public override bool Equals(object obj)
        {
            if(obj == null) {
        return false;
      }

      // For any object that is not exactly this type, subclasses included, the base Equals
      // decides.
      if((obj.GetType() != typeof(ImageSensorConfigurationVariable))) {
        return base.Equals(obj);
      }

      ImageSensorConfigurationVariable ToReturn = ((ImageSensorConfigurationVariable)(obj));


            // Equality depends on how TArray compares its elements.
            return this.cfp_Backing.Equals(ToReturn.cfp_Backing);
        }

    public static bool operator ==(ImageSensorConfigurationVariable left, ImageSensorConfigurationVariable right) {

        // Two null references compare as equal.
        if((((object)right) == null)
            && (((object)left) == null)) {
        return true;
      }

      if((((object)left) == null)) {
        return false;
      }

      // When left is not null, a null right is handled by Equals returning false.
      return left.Equals(((object)(right)));
    }

        public static bool operator !=(ImageSensorConfigurationVariable left, ImageSensorConfigurationVariable right)
        {
            return !(left == right);
        }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      this.cfp_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The count argument is ignored. The array decoder reads its own length.
      Brimeto.Types.Globals.UnPack(reader, out this.cfp_Backing);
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
