using System;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the Exposure Type in Capture of the Camera.    
    /// </summary>
    public enum ExposureTypeProxy
    {        
        /// <summary>
        /// The Camera should be set in Auto Exposure        
        /// </summary>
        ET_Automatic,        
        /// <summary>
        /// The Camera should be in manual exposure
        /// </summary>
        ET_Manual
    }
}
