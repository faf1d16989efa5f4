using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.Interfaces.Scanner.Points
{
    public interface IOneByteLuminance
    {
        byte Luminance { get; }
    }
}
