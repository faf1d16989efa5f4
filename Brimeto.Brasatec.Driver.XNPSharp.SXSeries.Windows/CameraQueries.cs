using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace DeviceMessages
{
    /// <summary>
    /// Matches running instrument tasks against one task handle (SxSeriesInstrument.QueryCameraSupport).
    /// </summary>
    internal class MatchFilter
    {
        public TaskHandle ExpectedMode;

        public bool MatchesMode(TaskCommand task)
        {
            return task.TaskId == ExpectedMode;
        }
    }

    /// <summary>
    /// Resolves the instrument's cameras by their information (SxSeriesInstrument.ApplyState).
    /// </summary>
    internal class CameraLookup
    {
        public CameraManager Cameras;

        public ICamera ResolveCamera(CameraInformation cameraInfo)
        {
            return Cameras.GetCamera(cameraInfo);
        }

        public bool HasPanoramicFeature(CameraInformation cameraInfo)
        {
            return PanoramaCameraPredicates.Default.IsPanoramicCamera(ResolveCamera(cameraInfo));
        }
    }

    /// <summary>
    /// The panorama questions asked of each camera when the instrument state is applied.
    /// </summary>
    internal class PanoramaCameraPredicates
    {
        public static readonly PanoramaCameraPredicates Default = new PanoramaCameraPredicates();

        public bool IsPanoramicCamera(ICamera camera)
        {
            return camera != null && ((VideoCameraBase)camera).HasFeature(CameraFeatureType.Panoramic);
        }

        public ICameraFeaturePanorama FetchPanorama(ICamera camera)
        {
            return camera.GetFeature<ICameraFeaturePanorama>(CameraFeatureType.Panoramic);
        }

        public bool IsPanoramaReady(ICameraFeaturePanorama panorama)
        {
            return panorama.State == PanoramaState.Running;
        }
    }
}
