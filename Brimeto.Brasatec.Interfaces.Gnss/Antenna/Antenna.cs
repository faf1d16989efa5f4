namespace Brimeto.Brasatec.Interfaces.Gnss.Antenna
{
    /// <summary>An antenna height and the point of the antenna it was measured to.</summary>
    public class AntennaHeightConfiguration
    {
        public AntennaHeightConfiguration(double antennaHeight, MeasurementMethod measurementMethod)
        {
            AntennaHeight = antennaHeight;
            MeasurementMethod = measurementMethod;
        }

        public virtual double AntennaHeight { get; set; }

        public virtual MeasurementMethod MeasurementMethod { get; set; }
    }

    public enum AntennaType
    {
        Internal,
        External,
    }

    /// <summary>Where an antenna height was measured to. PlumbBob is the program's name for the antenna reference point.</summary>
    public enum MeasurementMethod
    {
        AntennaReferencePoint,
        PlumbBob = AntennaReferencePoint,
        BaseReferencePoint,
        BaseReferencePointHorizontal,
        BaseReferencePointVertical,
        SlantHeight,
        SlantReferencePoint,
        SlantVerticalOffset,
        VertexUp,
        AntennaManufacturerCenter1,
        AntennaManufacturerCenter2,
        AntennaManufacturerCenter3,
        AntennaManufacturerCenter4,
        MeridianSeparation00mm,
        MeridianSeparation10mm,
        MeridianSeparation20mm,
        MeridianSeparation30mm,
        MeridianSeparation40mm,
        MeridianSeparation50mm,
        MeridianSeparation60mm,
        MeridianSeparation70mm,
        MeridianSeparation80mm,
        MeridianSeparation90mm,
    }
}
