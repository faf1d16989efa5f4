/*
 * Defines the GetRunStatus request and response pair. Both use function id 0x0A on interface 17,
 * which ties the two together. The request carries no payload. The response carries a RunState and
 * a heating flag: ToBinaryStream writes them in that order and ParseBinaryStream reads them back
 * in the same order.
 */
using System;
using System.IO;
using Brimeto.Types.Devices;
using System.ComponentModel;
using Brimeto.Types;

namespace DeviceMessages {
  #region Request 
  [RequestAttribute]
  internal class GetRunStatusRequest : DeviceRequest<GetRunStatusRequest> {
    #region Constructors

    public GetRunStatusRequest() : base() {
    }

    #endregion

    #region Internal

    [DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    #endregion

    #region Public

    /// <summary>
    /// Must equal RunStatusFuncId in the response class so the request and reply share one function
    /// id.
    /// </summary>
    public const byte GetRunStatusFuncId = 0x0A;
    public override Byte Func_Id {
      get {
        return GetRunStatusFuncId;
      }
    }

    public override String Func_Name {
      get {
        return ("GetRunStatus");
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 17;
      }
    }

    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)0);
      }
    }

    #endregion

    #region Serialization

    /// <summary>
    /// Writes nothing, because the request has no fields.
    /// </summary>
    public override void ToBinaryStream( BinaryWriter writer ) {

    }

    /// <summary>
    /// Ignores reader and count and marks the parse Complete without consuming any bytes.
    /// </summary>
    public override void ParseBinaryStream( BinaryReader reader, Int32 count ) {

      try {

        // No fields in this function. No parsing required.
        Parsed = ParsedStatus.Complete;
      } catch( Exception /* ex */ ) {
        // Records the failure before rethrowing. The bare throw keeps the original stack trace.
        Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    #endregion

  }
  #endregion

  #region Response 

  [ResponseAttribute]
  internal class GetRunStatusResponse : DeviceResponse<GetRunStatusResponse> {
    #region Constructors

    /// <summary>
    /// Starts in the Idle state with a fresh TBool, so the response can be serialized without
    /// setting either value.
    /// </summary>
    public GetRunStatusResponse() : base() {
      fRunStatus = RunState.Idle;
      fHeating = new TBool();
    }

    public GetRunStatusResponse(RunState runStatus, Brimeto.Types.TBool heating) : base() {
      this.fRunStatus = runStatus;
      this.fHeating = heating;
    }

    #endregion

    #region Internal

    [DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    #endregion

    #region Public

    public const Byte RunStatusFuncId = 0x0A;
    public override Byte Func_Id {
      get {
        return RunStatusFuncId;
      }
    }

    public override String Func_Name {
      get {
        return ("GetRunStatus");
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 17;
      }
    }

    public override TU16 DefaultTimeOut {
      get {
        return ((TU16)0);
      }
    }

    #endregion

    #region Serialized Values

    public RunState State {
      get {
        return fRunStatus;
      }
      set {
        fRunStatus = value;
      }
    }

    public Brimeto.Types.TBool Heating {
      get {
        return fHeating;
      }
      set {
        fHeating = value;
      }
    }

    #endregion

    #region Serialization

    /// <summary>
    /// Writes the enum first and the heating flag second. If this order changes, ParseBinaryStream
    /// must change with it.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer) {
      try {
        CalrivoSerializeRoot.WriteEnum<RunState>(fRunStatus, writer);
        fHeating.ToBinaryStream(writer);
      } catch (Exception) {
        throw;
      }
    }

    /// <summary>
    /// The count argument is not used. If reading the heating flag throws, State may already hold
    /// the newly read value while Parsed is set to Failed.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, Int32 count) {
      try {
        fRunStatus = (RunState)(CalrivoSerializeRoot.ReadEnum<RunState>(reader));
        Brimeto.Types.Globals.UnPack(reader, out fHeating);
        Parsed = ParsedStatus.Complete;
      } catch (Exception /* ex */) {
        Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    #endregion

    #region Private

    RunState fRunStatus;
    Brimeto.Types.TBool fHeating;

    #endregion
  }
  #endregion

}
