using System;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Path Strategy Type for the Vision Camera.    
    /// </summary>
    public enum PathStrategyTypeProxy
    {        
        /// <summary>
        /// The Camera Path is configured in speed mode.        
        /// </summary>
        PST_Speed,        
        /// <summary>
        /// The Camera Path is configured in quality mode.
        /// </summary>
        PST_Quality
    }
}
