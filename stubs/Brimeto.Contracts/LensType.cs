// Stand-in for the vendor's spatial imaging contract library (Brimeto.Contracts.SpatialImaging), which
// no registry serves: the lens kinds that the camera's intrinsic distortion names.
namespace Brimeto.Contracts.SpatialImaging
{
    /// <summary>
    /// The projection of a camera lens.
    /// </summary>
    public enum LensType
    {
        Perspective,
        FishEye,
    }
}
