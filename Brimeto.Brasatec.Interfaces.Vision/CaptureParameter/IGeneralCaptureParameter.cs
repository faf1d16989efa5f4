namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    /// <summary>
    /// A capture parameter that applies to images, panoramas and video alike.
    /// </summary>
    public interface IGeneralCaptureParameter : IImageCaptureParameter, IPanoramicCaptureParameter, IVideoCaptureParameter
    {
    }
}
