/*
 * Defines the StopMeasureStaticControl request and response pair. Both use function id 0x09 on
 * interface 17. Neither carries a payload: serializing writes nothing, and parsing marks the
 * message Complete without reading from the stream.
 */
using System;
using System.IO;
using Brimeto.Types.Devices;
using System.ComponentModel;
using Brimeto.Types;

namespace DeviceMessages {
  #region Request 
  [RequestAttribute]
  internal class StopMeasureStaticControlRequest : DeviceRequest<StopMeasureStaticControlRequest> {
    #region Constructors

    public StopMeasureStaticControlRequest() : base() {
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
    /// Must equal StopMeasureFuncId in the response class so the two are paired.
    /// </summary>
    public const byte StopMeasureFuncId = 0x09;
    public override Byte Func_Id {
      get {
        return StopMeasureFuncId;
      }
    }

    public override String Func_Name {
      get {
        return ("StopMeasureStaticControl");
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
    /// Ignores reader and count. No bytes are consumed, and the parse is marked Complete.
    /// </summary>
    public override void ParseBinaryStream( BinaryReader reader, Int32 count ) {

      try {

        // No fields in this function. No parsing required.
        Parsed = ParsedStatus.Complete;
      } catch( Exception /* ex */ ) {
        // Marks the parse as Failed, and the bare throw keeps the original stack trace.
        Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    #endregion

  }
  #endregion

  #region Response 

  [ResponseAttribute]
  internal class StopMeasureStaticControlResponse : DeviceResponse<StopMeasureStaticControlResponse> {
    #region Constructors

    /// <summary>
    /// The response has no fields to initialize.
    /// </summary>
    public StopMeasureStaticControlResponse() : base() {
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

    public const Byte StopMeasureFuncId = 0x09;
    public override Byte Func_Id {
      get {
        return StopMeasureFuncId;
      }
    }

    public override String Func_Name {
      get {
        return ("StopMeasureStaticControl");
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
    /// The response body is empty, so nothing is written.
    /// </summary>
    public override void ToBinaryStream( BinaryWriter writer ) {

    }

    /// <summary>
    /// Like the request, this consumes no bytes and reports Complete.
    /// </summary>
    public override void ParseBinaryStream( BinaryReader reader, Int32 count ) {

      try {

        // No fields in this function. No parsing required.
        Parsed = ParsedStatus.Complete;
      } catch( Exception /* ex */ ) {
        Parsed = ParsedStatus.Failed;
        throw;
      }

    }

    #endregion

  }
  #endregion

}
