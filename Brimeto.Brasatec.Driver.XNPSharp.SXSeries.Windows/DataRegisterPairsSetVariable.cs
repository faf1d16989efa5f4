namespace DeviceMessages {

  /// <summary>
  /// An object of type CorrectlyMapped_PedialinkRegisterPairs is a variable of type
  /// containing an array of Pedialink register address/value pairs.  These are mapped in a correct way,
  /// as opposed to incorrectlyMapped_PedialinkRegisterPairs object.
  /// </summary>
  /// <summary>
  /// The default ID of this object.   In some cases, a user may elect to use a decoding ID
  /// </summary>
  [System.Obsolete]
  [Brimeto.Types.Variable()]
  internal class DataRegisterPairsSetVariable : Brimeto.Types.Devices.VariableType {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TArray<RegisterDataValue> drp_Backing;

    /// <summary>
    ///       The default Variable ID used during serialization or parsing.  It can also be retrieved from the
    ///       Variable_Id property.  It can also be overridden with a Decoding ID.
    ///       </summary>
    public const ushort VariableId = 6917;

    /// <summary>
    /// The default Constructor for this response.
    /// </summary>
    public DataRegisterPairsSetVariable() {
      // The array starts empty, not null, so a default instance can serialize.
      this.drp_Backing = new Brimeto.Types.TArray<RegisterDataValue>();
    }

    /// <summary>
    /// A constructor for this variable that requires all properties directly.
    /// </summary>
    public DataRegisterPairsSetVariable(Brimeto.Types.TArray<RegisterDataValue> dataRegisterPairs) {
      this.drp_Backing = dataRegisterPairs;
    }

    /// <summary>
    /// One or more pairs of Pedialink data register identifiers and integer values to load into each respective register.
    /// </summary>
    public RegisterDataValue[] DataRegisterPairs {
      get {
        // The getter converts the backing TArray to a plain array.
        return ((RegisterDataValue[])(this.drp_Backing));
      }
      set {
        this.drp_Backing = ((Brimeto.Types.TArray<RegisterDataValue>)(value));
      }
    }

    public override ushort Variable_Id {
      get {
        return VariableId;
      }
    }

    public override ushort Category {
      get {
        // Category 32 is shared with DataRegisterPairsVariable. The variable ID 6917 is what tells
        // this one apart.
        return 32;
      }
    }

    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override int GetHashCode() {
      // A constant hash keeps equal instances hashing alike.
      return 0;
    }

    public override bool Equals(object obj)
        {
            if(obj == null) {
        return false;
      }

      // Because the type check is exact, a DataRegisterPairsVariable holding identical pairs goes
      // to the base Equals.
      if((obj.GetType() != typeof(DataRegisterPairsSetVariable))) {
        return base.Equals(obj);
      }

      DataRegisterPairsSetVariable ToReturn = ((DataRegisterPairsSetVariable)(obj));


            // Equality depends on how TArray compares its elements.
            return this.drp_Backing.Equals(ToReturn.drp_Backing);
        }

    public static bool operator ==(DataRegisterPairsSetVariable left, DataRegisterPairsSetVariable right) {

        // Two null references count as equal.
        if((((object)right) == null)
            && (((object)left) == null)) {
        return true;
      }

      if((((object)left) == null)) {
        return false;
      }

      // When right is null, Equals returns false.
      return left.Equals(((object)(right)));
    }

        public static bool operator !=(DataRegisterPairsSetVariable left, DataRegisterPairsSetVariable right)
        {
            return !(left == right);
        }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // The encoding is identical to DataRegisterPairsVariable. Only the ID differs on the wire.
      this.drp_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The count argument is not used. The array decoder reads its own length.
      Brimeto.Types.Globals.UnPack(reader, out this.drp_Backing);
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
