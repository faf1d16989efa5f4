using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.Interfaces.Scanner.Points
{
    public interface IRGBColorModel : IOneByteLuminance
    {
        byte Blue { get; set; }

        byte Green { get; set; }

        byte Red { get; set; }
    }
}
