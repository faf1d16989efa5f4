using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the Whitebalance type of the Camera.    
    /// </summary>
    public enum WhiteBalanceTypeProxy
    {        
        /// <summary>
        /// Camera WhiteBalance type is in Automatic mode        
        /// </summary>
        WBT_Automatic,        
        /// <summary>
        /// Camera WhiteBalance type is in Daylight mode        
        /// </summary>
        WBT_Daylight,        
        /// <summary>
        /// Camera WhiteBalance type is in LightBulb mode
        /// </summary>
        WBT_LightBulb,        
        /// <summary>
        /// Camera WhiteBalance type is in Neon mode
        /// </summary>
        WBT_Neon,        
        /// <summary>
        /// Camera WhiteBalance type is in Cloudy mode
        /// </summary>
        WBT_Cloudy
    }
}
