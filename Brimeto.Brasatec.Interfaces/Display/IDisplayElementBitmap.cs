using System;
using System.IO;

namespace Brimeto.Brasatec.Interfaces.Display
{
    public interface IDisplayElementBitmap : IDisplayElement
    {
        Stream Bitmap { get; }

        Rectangle Bounds { get; }

        int MaxBitmapHeight { get; }

        int MaxBitmapWidth { get; }

        Point Start { get; set; }

        DisplayElementType Type { get; }
    }
}
