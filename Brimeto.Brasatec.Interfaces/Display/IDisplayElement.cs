using System.Runtime;

namespace Brimeto.Brasatec.Interfaces.Display
{
    public interface IDisplayElement
    {
    }
}
