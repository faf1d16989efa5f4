namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function setUserCorrectionOfPlummetRotationCenterVga.
  /// If the user sets the analysis datum to be the user's survey point and not the rotation center, this
  /// method is used to specify the offset, in VGA pixels, from the user's survey point to the rotation
  /// center of the plummet, which is the pload analysis datum.  This offset is used in the pload
  /// calculation. Only use this function in very rare situations.
  /// </summary>
  /// <summary>
  /// The default Request ID of this request.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Request()]
  internal class SetUserCorrectionOfPlummetRotationCenterVgaRequest : Brimeto.Types.Devices.DeviceRequest<SetUserCorrectionOfPlummetRotationCenterVgaRequest> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TS16 columnOffset_Backing;

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TS16 rowOffset_Backing;

    /// <summary>
    ///       The default Request ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 28;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public SetUserCorrectionOfPlummetRotationCenterVgaRequest() {
      // Both offsets start at a default TS16, so a default request always has something to
      // serialize.
      this.columnOffset_Backing = new Brimeto.Types.TS16();
      this.rowOffset_Backing = new Brimeto.Types.TS16();
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="column">The offset along the column axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.</param>
    /// <param name="row">The offset along the row axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.</param>
    public SetUserCorrectionOfPlummetRotationCenterVgaRequest(Brimeto.Types.TS16 column, Brimeto.Types.TS16 row) {
      this.columnOffset_Backing = column;
      this.rowOffset_Backing = row;
    }

    /// <summary>
    /// The offset along the column axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.
    /// </summary>
    public Brimeto.Types.TS16 Column {
      get {
        return this.columnOffset_Backing;
      }
      set {
        this.columnOffset_Backing = value;
      }
    }

    /// <summary>
    /// The offset along the row axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.
    /// </summary>
    public Brimeto.Types.TS16 Row {
      get {
        return this.rowOffset_Backing;
      }
      set {
        this.rowOffset_Backing = value;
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
        return "SetUserCorrectionOfPlummetRotationCenterVga";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override Brimeto.Types.TU16 DefaultTimeOut {
      get {
        return ((Brimeto.Types.TU16)(ushort)(0));
      }
    }

    /// <summary>
    /// The column offset goes first and the row offset second. The device and ParseBinaryStream
    /// depend on this order.
    /// </summary>
    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // Each offset is a signed 16-bit value, so negative VGA offsets in either direction can be
      // sent.
      this.columnOffset_Backing.ToBinaryStream(writer);
      this.rowOffset_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is ignored. Exactly two TS16 values are read.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // If the row read fails, the column field already holds the new value.
      Brimeto.Types.Globals.UnPack(reader, out this.columnOffset_Backing);
      Brimeto.Types.Globals.UnPack(reader, out this.rowOffset_Backing);
      // PartialGood is reached only when both offsets have been read.
      this.Parsed = Brimeto.Types.ParsedStatus.Complete;
      }
      catch (System.Exception e) {
        // The status is marked as failed before the exception is rethrown.
        this.Parsed = Brimeto.Types.ParsedStatus.Failed;
        throw;
      }
      finally {
      }
    }
  }
}
