/*
 * Defines the request for command 32 on interface 14, which carries one CameraTransformMode value.
 * The value is written and read through the CalrivoSerializeRoot enum helpers rather than through
 * a DeviceValueType cast. A request built with the no-argument constructor holds
 * CameraTransformMode.None. Like its reply type, this request is marked Obsolete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Obsolete(null)]
  [RequestAttribute]
  internal class SetCameraTransformModeRequest2 : DeviceRequest<SetCameraTransformModeRequest2>
  {
    /// <summary>
    /// This is the single payload field and the only state that the stream methods read or write.
    /// </summary>
    private CameraTransformMode mode;
    public const byte CommandId = 32;

    public CameraTransformMode Mode
    {
      get
      {
        return this.mode;
      }
      set
      {
        this.mode = value;
      }
    }

    [DefaultValue(false)]
    public override bool IsInternal
    {
      get
      {
        return false;
      }
    }

    public override byte Func_Id
    {
      get
      {
        return CommandId;
      }
    }

    public override string Func_Name
    {
      get
      {
        return "SetCameraTransformMode";
      }
    }

    public override byte Func_InterfaceId
    {
      get
      {
        return 14;
      }
    }

    public override TU16 DefaultTimeOut
    {
      get
      {
        return (TU16) (ushort) 0;
      }
    }

    /// <summary>
    /// With no argument the mode starts at None, so serializing an unconfigured request sends None.
    /// </summary>
    public SetCameraTransformModeRequest2()
    {
      this.mode = CameraTransformMode.None;
    }

    /// <summary>
    /// Stores the caller's mode as given, with no range check.
    /// </summary>
    public SetCameraTransformModeRequest2(CameraTransformMode mode)
    {
      this.mode = mode;
    }

    /// <summary>
    /// The enum is written with CalrivoSerializeRoot.WriteEnum, and the matching ReadEnum must be used
    /// to read it back.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        CalrivoSerializeRoot.WriteEnum<CameraTransformMode>(this.mode, writer);
      }
      catch (Exception ex)
      {
        throw;
      }
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try
      {
        // ReadEnum's result is cast back to CameraTransformMode. The field is replaced only if
        // ReadEnum returns, so a failed read leaves the previous mode in place while Parsed
        // becomes Failed.
        this.mode = (CameraTransformMode) CalrivoSerializeRoot.ReadEnum<CameraTransformMode>(reader);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception ex)
      {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
