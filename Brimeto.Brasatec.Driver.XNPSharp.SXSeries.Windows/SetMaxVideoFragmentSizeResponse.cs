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
  /// The default Response ID of this response.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Response()]
  internal class SetMaxVideoFragmentSizeResponse : Brimeto.Types.Devices.DeviceResponse<SetMaxVideoFragmentSizeResponse> {

    /// <summary>
    ///       The default Response ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 30;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public SetMaxVideoFragmentSizeResponse() {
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
        // The interface ID is shared with GetIntrinsicCameraPropertiesRequest.
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override Brimeto.Types.TU16 DefaultTimeOut {
      get {
        return ((Brimeto.Types.TU16)(ushort)(0));
      }
    }

    /// <summary>
    /// This acknowledgement carries no body, so nothing is written.
    /// </summary>
    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
    }

    /// <summary>
    /// Nothing is read. The stream and the count are both ignored.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {
      // Receiving the message counts as a successful parse.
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
