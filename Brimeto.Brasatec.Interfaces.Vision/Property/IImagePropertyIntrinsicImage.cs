using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyIntrinsicImage : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        int ImageHeight { get; }

        int ImageWidth { get; }

        int SourceColumnInPixel { get; }

        int SourceHeightInPixel { get; }

        int SourceRowInPixel { get; }

        int SourceWidthInPixel { get; }
    }
}
