namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public enum DynamicRange
    {
        DR_HIGH = 0,
        DR_LOW = 1,
    }
}
