namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public interface ICapture
    {
    }
}
