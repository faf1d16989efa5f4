using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the Resolution of the Vision Camera.    
    /// </summary>
    public enum ResolutionProxy
    {        
        /// <summary>
        /// Camera resolution is set to 8 Megapixels        
        /// </summary>
        R_EightMP,        
        /// <summary>
        /// Camera resolution is set to 5 Megapixels        
        /// </summary>
        R_FiveMP,        
        /// <summary>
        /// Camera resolution is set to 2048x1536        
        /// </summary>
        R_QXGA,        
        /// <summary>
        /// Camera resolution is set to 1024x768 ( XGA )        
        /// </summary>
        R_XGA,        
        /// <summary>
        /// Camera resolution is set to 512x384 ( XGA )        
        /// </summary>
        R_XGA4TH,        
        /// <summary>
        /// Camera resolution is set to 256x192 ( XGA )        
        /// </summary>
        R_XGA16TH,        
        /// <summary>
        /// Camera resolution is set to 752x480 ( WVGA )        
        /// </summary>
        R_WVGA752x480,        
        /// <summary>
        /// Camera resolution is set to 376x240        
        /// </summary>
        R_WVGA4TH376x240,        
        /// <summary>
        /// Camera resolution is set to 184x120        
        /// </summary>
        R_WVGA16TH184x120,        
        /// <summary>
        /// Camera resolution is set to 640x480        
        /// </summary>
        R_VGA,        
        /// <summary>
        /// Camera resolution is set to 160x120        
        /// </summary>
        R_QQVGA160x120,        
        /// <summary>
        /// Camera resolution is set to 320x240        
        /// </summary>
        R_QVGA320x240,        
        /// <summary>
        /// Camera resolution is set to HD resolution 1280 x 720        
        /// </summary>
        R_HD_1280_720,        
        /// <summary>
        /// Camera resolution is set to HD resolution 960 x 540        
        /// </summary>
        R_HD_960_540,        
        /// <summary>
        /// Camera resolution is set to Area of Interest (AOI) HD resolution 960 x 540        
        /// </summary>
        R_HD_AOI_960_540,        
        /// <summary>
        /// Camera resolution is set to FULLHD resolution 1920 x 1080        
        /// </summary>
        R_FULLHD_1920_1080
    }
}
