namespace DeviceMessages {

  /// <summary>
  /// An object of type PrincipalPoint is a variable of type
  /// wrapping an array of CameraPrincipalPoints to be used with specific
  /// camera projections.
  /// </summary>
  /// <summary>
  /// The default ID of this object.   In some cases, a user may elect to use a decoding ID
  /// </summary>
  [System.Obsolete]
  [Brimeto.Types.Variable()]
  internal class PrincipalPointVariable : Brimeto.Types.Devices.VariableType {

    /// <summary>
    /// The underlying private instance of the wrapped data type.
    /// </summary>
    private Brimeto.Types.TArray<PixelLocation> cpp_Backing;

    /// <summary>
    ///       The default Variable ID used during serialization or parsing.  It can also be retrieved from the
    ///       Variable_Id property.  It can also be overridden with a Decoding ID.
    ///       </summary>
    public const ushort VariableId = 6915;

    /// <summary>
    /// The default Constructor for this response.
    /// </summary>
    public PrincipalPointVariable() {
      // The array starts empty, not null, so a default instance can serialize.
      this.cpp_Backing = new Brimeto.Types.TArray<PixelLocation>();
    }

    /// <summary>
    /// A constructor for this variable that requires all properties directly.
    /// </summary>
    public PrincipalPointVariable(Brimeto.Types.TArray<PixelLocation> principalPoint) {
      this.cpp_Backing = principalPoint;
    }

    /// <summary>
    /// One or more principal point entries, identified by CameraId, where each entry comprises a CameraProjection and a principal-point value
    /// in resolution-neutralized pixels.
    /// </summary>
    public PixelLocation[] PrincipalPoint {
      get {
        // The getter converts the backing TArray to a plain array.
        return ((PixelLocation[])(this.cpp_Backing));
      }
      set {
        this.cpp_Backing = ((Brimeto.Types.TArray<PixelLocation>)(value));
      }
    }

    public override ushort Variable_Id {
      get {
        return VariableId;
      }
    }

    public override ushort Category {
      get {
        // Category 1 is the grouping value for this variable.
        return 1;
      }
    }

    public override byte Func_InterfaceId {
      get {
        return GetIntrinsicCameraPropertiesRequest.FunctionCode;
      }
    }

    public override int GetHashCode() {
      // The hash is constant, so it stays consistent with the array-based Equals.
      return 0;
    }

    public override bool Equals(object obj)
        {
            if(obj == null) {
        return false;
      }

      // Only this exact type gets the array comparison. Any other type goes to the base Equals.
      if((obj.GetType() != typeof(PrincipalPointVariable))) {
        return base.Equals(obj);
      }

      PrincipalPointVariable ToReturn = ((PrincipalPointVariable)(obj));


            // Equality depends on how TArray compares PixelLocation entries.
            return this.cpp_Backing.Equals(ToReturn.cpp_Backing);
        }

    public static bool operator ==(PrincipalPointVariable left, PrincipalPointVariable right) {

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

        public static bool operator !=(PrincipalPointVariable left, PrincipalPointVariable right)
        {
            return !(left == right);
        }

    public override void ToBinaryStream(System.IO.BinaryWriter writer) {
      try {

      this.cpp_Backing.ToBinaryStream(writer);
      }
      catch (System.Exception e) {
        throw;
      }
      finally {
      }
    }

    public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) {
      try {

      // The count argument is not used. TArray decoding sets how many entries are read.
      Brimeto.Types.Globals.UnPack(reader, out this.cpp_Backing);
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
