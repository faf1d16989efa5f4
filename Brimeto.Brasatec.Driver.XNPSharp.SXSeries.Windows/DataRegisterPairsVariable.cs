namespace DeviceMessages {

  /// <summary>
  /// An object of type IncorrectlyMapped_TedialinkRegisterPairs is a variable of type
  /// containing an array of Pedialink register address/value pairs.  These are mapped in an incorrect way
  /// due to an early map build.
  /// </summary>
  /// <summary>
  /// The default ID of this object.   In some cases, a user may elect to use a decoding ID
  /// </summary>
  [System.Obsolete]
  [Brimeto.Types.Variable()]
  internal class DataRegisterPairsVariable : Brimeto.Types.Devices.VariableType {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TArray<RegisterDataValue> drp_Backing;

    /// <summary>
    ///       The default Variable ID used during serialization or parsing.  It can also be retrieved from the
    ///       Variable_Id property.  It can also be overridden with a Decoding ID.
    ///       </summary>
    public const ushort VariableId = 6916;

    /// <summary>
    /// The default Constructor for this response.
    /// </summary>
    public DataRegisterPairsVariable() {
      // The array starts empty, not null, so serialization works on a default instance.
      this.drp_Backing = new Brimeto.Types.TArray<RegisterDataValue>();
    }

    /// <summary>
    /// A constructor for this variable that requires all properties directly.
    /// </summary>
    public DataRegisterPairsVariable(Brimeto.Types.TArray<RegisterDataValue> dataRegisterPairs) {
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
        // Category 32 is shared with DataRegisterPairsSetVariable. Only the variable ID, 6916
        // against 6917, tells the two apart.
        return 32;
      }
    }

    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override int GetHashCode() {
      // A constant hash keeps hashing consistent with the array-based Equals.
      return 0;
    }

    public override bool Equals(object obj)
        {
            if(obj == null) {
        return false;
      }

      // Because this uses an exact type check, a DataRegisterPairsSetVariable holding the same
      // pairs does not use the array comparison.
      if((obj.GetType() != typeof(DataRegisterPairsVariable))) {
        return base.Equals(obj);
      }

      DataRegisterPairsVariable ToReturn = ((DataRegisterPairsVariable)(obj));


            // Equality depends on how TArray compares RegisterDataValue entries.
            return this.drp_Backing.Equals(ToReturn.drp_Backing);
        }

    public static bool operator ==(DataRegisterPairsVariable left, DataRegisterPairsVariable right) {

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

        public static bool operator !=(DataRegisterPairsVariable left, DataRegisterPairsVariable right)
        {
            return !(left == right);
        }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      // The layout on the wire is the same as DataRegisterPairsSetVariable, so only the variable
      // ID distinguishes them.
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

      // The count argument is ignored. The array carries its own length.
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
