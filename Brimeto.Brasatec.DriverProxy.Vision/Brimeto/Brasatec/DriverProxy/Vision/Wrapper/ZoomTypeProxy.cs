using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the Zoom type in Video capture of the Vision Camera.    
    /// </summary>
    public enum ZoomTypeProxy
    {        
        /// <summary>
        /// The Zoom type is incremental        
        /// </summary>
        ZT_Incremental,        
        /// <summary>
        /// The Zoom type is variable
        /// </summary>
        ZT_Variable
    }
}
