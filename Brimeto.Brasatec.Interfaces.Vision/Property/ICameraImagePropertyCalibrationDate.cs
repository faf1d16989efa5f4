using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyCalibrationDate : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        DateTime CalibrationDate { get; }
    }
}
