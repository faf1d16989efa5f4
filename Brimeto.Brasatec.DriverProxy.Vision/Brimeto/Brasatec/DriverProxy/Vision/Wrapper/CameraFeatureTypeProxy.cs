using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{  
    /// <summary>
    /// Specfies the feature provided by a Camera    
    /// </summary>
    public enum CameraFeatureTypeProxy
    {        
        /// <summary>
        /// Specifies that the camera feature is for capturing still image.        
        /// </summary>
        CFT_Image,        
        /// <summary>
        /// Specifies that the camera feature is for capturing panoramic image.        
        /// </summary>
        CFT_Panorama,        
        /// <summary>
        /// Specifies that the camera feature is for capturing video.        
        /// </summary>
        CFT_Video,        
        /// <summary>
        /// This feature represents camera's focus features in non-panoramic setup.        
        /// </summary>
        CFT_Focus
    }
}
