/*
 * Defines the reply to command 27 on interface 14, which carries four PrecisionSet values followed
 * by four TD64 values. ToBinaryStream and ParseBinaryStream walk the fields in the same fixed
 * order. The precision sets come first, then the minimum range, maximum range, wavelength and
 * group refraction index, and that order alone defines the byte layout. A payload written by one
 * method reads back correctly through the other only while both sequences stay identical. Parsed
 * becomes Complete only after all eight fields are read, and becomes Failed if any read throws.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [ResponseAttribute]
  internal class GetSurveyInstrumentDataResponse2 : DeviceResponse<GetSurveyInstrumentDataResponse2>
  {
    /// <summary>
    /// The four PrecisionSet fields are serialized through their own ToBinaryStream method. The
    /// TD64 fields go through a cast to DeviceValueType instead.
    /// </summary>
    private PrecisionSet drPrecision;
    private PrecisionSet prismPrecision;
    private PrecisionSet drTrackingPrecision;
    private PrecisionSet prismTrackingPrecision;
    /// <summary>
    /// The code does no unit conversion on these four values. They are stored and serialized
    /// exactly as given.
    /// </summary>
    private TD64 drMinRangeInMeter;
    private TD64 drMaxRangeInMeter;
    private TD64 wavelengthInNanoMeter;
    private TD64 groupRefractionIndex;
    public const byte CommandId = 27;

    public PrecisionSet DrPrecision
    {
      get
      {
        return this.drPrecision;
      }
      set
      {
        this.drPrecision = value;
      }
    }

    public PrecisionSet PrismPrecision
    {
      get
      {
        return this.prismPrecision;
      }
      set
      {
        this.prismPrecision = value;
      }
    }

    public PrecisionSet DrTrackingPrecision
    {
      get
      {
        return this.drTrackingPrecision;
      }
      set
      {
        this.drTrackingPrecision = value;
      }
    }

    public PrecisionSet PrismTrackingPrecision
    {
      get
      {
        return this.prismTrackingPrecision;
      }
      set
      {
        this.prismTrackingPrecision = value;
      }
    }

    public TD64 DrMinRangeInMeter
    {
      get
      {
        return this.drMinRangeInMeter;
      }
      set
      {
        this.drMinRangeInMeter = value;
      }
    }

    public TD64 DrMaxRangeInMeter
    {
      get
      {
        return this.drMaxRangeInMeter;
      }
      set
      {
        this.drMaxRangeInMeter = value;
      }
    }

    public TD64 WavelengthInNanoMeter
    {
      get
      {
        return this.wavelengthInNanoMeter;
      }
      set
      {
        this.wavelengthInNanoMeter = value;
      }
    }

    public TD64 GroupRefractionIndex
    {
      get
      {
        return this.groupRefractionIndex;
      }
      set
      {
        this.groupRefractionIndex = value;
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
        return "GetSurveyInstrumentData";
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
    /// Gives every field its own new instance before any stream call. ToBinaryStream calls methods
    /// directly on each PrecisionSet field.
    /// </summary>
    public GetSurveyInstrumentDataResponse2()
    {
      this.drPrecision = new PrecisionSet();
      this.prismPrecision = new PrecisionSet();
      this.drTrackingPrecision = new PrecisionSet();
      this.prismTrackingPrecision = new PrecisionSet();
      this.drMinRangeInMeter = new TD64();
      this.drMaxRangeInMeter = new TD64();
      this.wavelengthInNanoMeter = new TD64();
      this.groupRefractionIndex = new TD64();
    }

    /// <summary>
    /// Takes the eight values in wire order and stores each argument directly in its field without
    /// any checks.
    /// </summary>
    public GetSurveyInstrumentDataResponse2(PrecisionSet drPrecision, PrecisionSet prismPrecision, PrecisionSet drTrackingPrecision, PrecisionSet prismTrackingPrecision, TD64 drMinRangeInMeter, TD64 drMaxRangeInMeter, TD64 wavelengthInNanoMeter, TD64 groupRefractionIndex)
    {
      this.drPrecision = drPrecision;
      this.prismPrecision = prismPrecision;
      this.drTrackingPrecision = drTrackingPrecision;
      this.prismTrackingPrecision = prismTrackingPrecision;
      this.drMinRangeInMeter = drMinRangeInMeter;
      this.drMaxRangeInMeter = drMaxRangeInMeter;
      this.wavelengthInNanoMeter = wavelengthInNanoMeter;
      this.groupRefractionIndex = groupRefractionIndex;
    }

    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        // This order is the wire order. Changing or inserting a field shifts every later value and
        // must be mirrored in ParseBinaryStream.
        this.drPrecision.ToBinaryStream(writer);
        this.prismPrecision.ToBinaryStream(writer);
        this.drTrackingPrecision.ToBinaryStream(writer);
        this.prismTrackingPrecision.ToBinaryStream(writer);
        ((DeviceValueType) this.drMinRangeInMeter).ToBinaryStream(writer);
        ((DeviceValueType) this.drMaxRangeInMeter).ToBinaryStream(writer);
        ((DeviceValueType) this.wavelengthInNanoMeter).ToBinaryStream(writer);
        ((DeviceValueType) this.groupRefractionIndex).ToBinaryStream(writer);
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
        // Reads the fields in exactly the order ToBinaryStream writes them. Each out argument
        // writes straight into its field, so if the stream ends partway, the fields read before
        // the failure keep their new values while Parsed becomes Failed.
        Globals.UnPack<PrecisionSet>(reader, out this.drPrecision);
        Globals.UnPack<PrecisionSet>(reader, out this.prismPrecision);
        Globals.UnPack<PrecisionSet>(reader, out this.drTrackingPrecision);
        Globals.UnPack<PrecisionSet>(reader, out this.prismTrackingPrecision);
        Globals.UnPack<TD64>(reader, out this.drMinRangeInMeter);
        Globals.UnPack<TD64>(reader, out this.drMaxRangeInMeter);
        Globals.UnPack<TD64>(reader, out this.wavelengthInNanoMeter);
        Globals.UnPack<TD64>(reader, out this.groupRefractionIndex);
        // Complete is set only after the last of the eight reads, so a message marked Complete has
        // every field filled from the stream.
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
