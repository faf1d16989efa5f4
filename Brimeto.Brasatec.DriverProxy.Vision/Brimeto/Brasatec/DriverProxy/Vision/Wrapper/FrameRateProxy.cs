using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the FrameRate of the CaptureParameter for a VisionCamera.    
    /// </summary>
    public enum FrameRateProxy
    {        
        /// <summary>
        /// Camera FrameRate of 1 frame per second        
        /// </summary>
        FR_Fps01 = 1,        
        /// <summary>
        /// Camera FrameRate of 3 frames per second        
        /// </summary>
        FR_Fps03 = 3,        
        /// <summary>
        /// Camera FrameRate of 5 frames per second        
        /// </summary>
        FR_Fps05 = 5,        
        /// <summary>
        /// Camera FrameRate of 10 frames per second        
        /// </summary>
        FR_Fps10 = 10,        
        /// <summary>
        /// Camera FrameRate of 15 frames per second        
        /// </summary>
        FR_Fps15 = 15,        
        /// <summary>
        /// Camera FrameRate of 20 frames per second        
        /// </summary>
        FR_Fps20 = 20,        
        /// <summary>
        /// Camera FrameRate of 25 frames per second
        /// </summary>
        FR_Fps25 = 25
    }
}
