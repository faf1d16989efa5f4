using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the Flip type for the Vision Camera.    
    /// </summary>
    public enum FlipTypeProxy
    {        
        /// <summary>
        /// Camera is not in flipped state        
        /// </summary>
        FT_NotFlipped,        
        /// <summary>
        /// Camera is in flipped state
        /// </summary>
        FT_HorizontalAndVertical
    }
}
