namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IExposure
    {
    }
}
