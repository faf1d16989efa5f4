namespace DeviceMessages {

  /// <summary>
  /// An object which is a request to perform the function calculateUserCorrectionOfPlummetRotationCenterVga.
  /// The reason this method is needed is that unlike SX30 (BOX), p2 does not support the concept of
  /// multiple position-dependant reference positions. In other words, the pload function's reference position is position-independent.
  /// However, this presents a problem because the user must still be able to do survey points. The solution is to create the
  /// concept of user correction, which is the vga distance between the center point of a solved pload target and the position
  /// of the survey point measured on the user image. This function calculates that correction.
  /// </summary>
  /// <summary>
  /// The default Response ID of this response.  In some cases, a decoding ID
  /// defined by a user may be used during a Get or Set.
  /// </summary>
  [Brimeto.Types.Response()]
  internal class CalculateUserCorrectionResponse : Brimeto.Types.Devices.DeviceResponse<CalculateUserCorrectionResponse> {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TS16 columnCorrection_Backing;

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TS16 rowCorrection_Backing;

    /// <summary>
    ///       The default Response ID of this class.  It can also be retrieved from the
    ///       Func_Id property.
    ///       </summary>
    public const byte FunctionCode = 26;

    /// <summary>
    /// The default Constructor for this class.
    /// </summary>
    public CalculateUserCorrectionResponse() {
      this.columnCorrection_Backing = new Brimeto.Types.TS16();
      this.rowCorrection_Backing = new Brimeto.Types.TS16();
    }

    /// <summary>
    /// A constructor of this data type with all properties.
    /// </summary>
    /// <param name="column">The offset along the column axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.</param>
    /// <param name="row">The offset along the row axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.</param>
    public CalculateUserCorrectionResponse(Brimeto.Types.TS16 column, Brimeto.Types.TS16 row) {
      this.columnCorrection_Backing = column;
      this.rowCorrection_Backing = row;
    }

    /// <summary>
    /// The offset along the column axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.
    /// </summary>
    public Brimeto.Types.TS16 Column {
      get {
        return this.columnCorrection_Backing;
      }
      set {
        this.columnCorrection_Backing = value;
      }
    }

    /// <summary>
    /// The offset along the row axis of the plummet's rotation
    /// center point and the user's survey point, in VGA pixels.
    /// </summary>
    public Brimeto.Types.TS16 Row {
      get {
        return this.rowCorrection_Backing;
      }
      set {
        this.rowCorrection_Backing = value;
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
        return "CalculateUserCorrectionOfPlummetRotationCenterVga";
      }
    }

    /// <summary>
    /// This interface ID is taken from GetIntrinsicCameraPropertiesRequest, so every message in
    /// this group shares function code 27 as its interface.
    /// </summary>
    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override Brimeto.Types.TU16 DefaultTimeOut {
      get {
        // A zero timeout is returned here. How zero is interpreted is left to the caller.
        return ((Brimeto.Types.TU16)(ushort)(0));
      }
    }

    /// <summary>
    /// The column offset is written before the row offset. ParseBinaryStream reads them back in the
    /// same order, so the two methods must change together.
    /// </summary>
    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // Each TS16 writes its own encoding. The payload is only these two values, with no header or
      // length prefix.
      this.columnCorrection_Backing.ToBinaryStream(writer);
      this.rowCorrection_Backing.ToBinaryStream(writer);

      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    /// <summary>
    /// The count argument is not used here. Exactly two TS16 values are read, whatever length the
    /// caller gives.
    /// </summary>
    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // UnPack replaces the backing fields. If the second read fails, the column value from the
      // first read stays in place.
      Brimeto.Types.Globals.UnPack(reader, out this.columnCorrection_Backing);
      Brimeto.Types.Globals.UnPack(reader, out this.rowCorrection_Backing);
      // Complete is set only after both reads succeed.
      this.Parsed = Brimeto.Types.ParsedStatus.Complete;
      }
      catch (System.Exception e) {
        // The status is marked as failed before the exception is rethrown, so callers can see the
        // failure even if they catch it further up.
        this.Parsed = Brimeto.Types.ParsedStatus.Failed;
        throw;
      }
      finally {
      }
    }
  }
}
