namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function setUserCorrectionOfPlummetRotationCenterVga.
  /// If the user sets the analysis datum to be the user's survey point and not the rotation center, this
  /// method is used to specify the offset, in VGA pixels, from the user's survey point to the rotation
  /// center of the plummet, which is the pload analysis datum.  This offset is used in the pload
  /// calculation. Only use this function in very rare situations.
  /// </summary>
  /// <summary>
  /// The default Response ID of this response.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Response()]
  internal class SetUserCorrectionOfPlummetRotationCenterVgaResponse : Brimeto.Types.Devices.DeviceResponse<SetUserCorrectionOfPlummetRotationCenterVgaResponse> {

    /// <summary>
    ///       The default Response ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 28;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public SetUserCorrectionOfPlummetRotationCenterVgaResponse() {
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
        return "SetUserCorrectionOfPlummetRotationCenterVga";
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
    /// This acknowledgement has no payload, so nothing is written.
    /// </summary>
    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
    }

    /// <summary>
    /// Nothing is read. The stream and the count are both ignored.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {
      // Receiving this message is enough to count it as parsed.
      this.Parsed = Brimeto.Types.ParsedStatus.Complete;
      }
      catch (System.Exception e) {
        // Only the assignment above can throw here. The failure path keeps the same shape as the
        // other messages.
        this.Parsed = Brimeto.Types.ParsedStatus.Failed;
        throw;
      }
      finally {
      }
    }
  }
}
