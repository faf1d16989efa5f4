using System.Runtime;

namespace Brimeto.Brasatec.Interfaces.Display
{
    public interface IButtonListener
    {
        void OnButtonDown(Brimeto.Brasatec.Interfaces.Display.ButtonType type);

        void OnButtonLongPressed(Brimeto.Brasatec.Interfaces.Display.ButtonType type);

        void OnButtonUp(Brimeto.Brasatec.Interfaces.Display.ButtonType type);
    }
}
