namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function setMaxVideoFragmentSize.
  /// Sets the maximum video fragment size for streaming video being returned. Total fragment size
  /// must not exceed the UDP limit (2048), which includes the app layer transport (8 bytes data,
  /// 10 bytes header).
  /// Changing this value might be requried for the GPU memory of smaller-memoried graphics cards
  /// such as the Microsoft Surface Pro.
  /// </summary>
  /// <summary>
  /// The default Request ID of this request.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Request()]
  internal class SetMaxVideoFragmentSizeRequest : Brimeto.Types.Devices.DeviceRequest<SetMaxVideoFragmentSizeRequest> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TU32 maxSize_Backing;

    /// <summary>
    ///       The default Request ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 30;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public SetMaxVideoFragmentSizeRequest() {
      // The default TU32 is sent unless MaxSize is set.
      this.maxSize_Backing = new Brimeto.Types.TU32();
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="maxSize">The maximum sized fragment to video data being returned.</param>
    public SetMaxVideoFragmentSizeRequest(Brimeto.Types.TU32 maxSize) {
      // No range check is made here. The class summary says the total fragment must stay under the
      // 2048 UDP limit, including 18 bytes of transport, so a payload of up to 2030 bytes.
      this.maxSize_Backing = maxSize;
    }

    /// <summary>
    /// The maximum sized fragment to video data being returned.
    /// </summary>
    public Brimeto.Types.TU32 MaxSize {
      get {
        return this.maxSize_Backing;
      }
      set {
        this.maxSize_Backing = value;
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
        return "SetMaxVideoFragmentSize";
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

      // A single unsigned 32-bit value is the whole payload.
      this.maxSize_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is not used. Exactly one TU32 is read.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The field is replaced by the value that was read.
      Brimeto.Types.Globals.UnPack(reader, out this.maxSize_Backing);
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
