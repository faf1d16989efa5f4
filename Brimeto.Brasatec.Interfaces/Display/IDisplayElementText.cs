using System;

namespace Brimeto.Brasatec.Interfaces.Display
{
    public interface IDisplayElementText : IDisplayElement
    {
        Rectangle Bounds { get; }

        Point Start { get; set; }

        string Text { get; set; }

        DisplayElementType Type { get; }
    }
}
