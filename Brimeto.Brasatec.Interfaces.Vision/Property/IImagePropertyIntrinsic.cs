using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyIntrinsic : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        int HeightInPixel { get; }

        double PrincipalDistanceInPixel { get; }

        double PrincipalPointColumnInPixel { get; }

        double PrincipalPointRowInPixel { get; }

        int WidthInPixel { get; }
    }
}
