using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyIntrinsicDistortion : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double AngularMagnification { get; }

        double AsymmetricCol { get; }

        double AsymmetricRow { get; }

        Brimeto.Contracts.SpatialImaging.LensType Lens { get; }

        double Symmetric2 { get; }

        double Symmetric4 { get; }

        double Symmetric6 { get; }

        double Symmetric8 { get; }
    }
}
