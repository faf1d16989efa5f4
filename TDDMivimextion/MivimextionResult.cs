namespace TDDMivimextion
{
    /// <summary>
    /// Value fields are meaningful only when their matching Has flag is true; otherwise they keep
    /// their defaults.
    /// </summary>
    public class MivimextionResult
    {
        /// <summary>
        /// Set only when HasSourceReference is true.
        /// </summary>
        public double SourceReferenceFrameEpoch { get; internal set; }
        
        /// <summary>
        /// The transformed coordinates
        /// </summary>
        public Coordinates Coordinates { get; internal set; }

        /// <summary>
        /// The epoch of the transformed reference frame
        /// </summary>
        public double Epoch { get; internal set; }

        /// <summary>
        /// The x component of the RTX velocities represented in the new coordinate system
        /// </summary>
        public double RTXVelX { get; internal set; }

        /// <summary>
        /// The y component of the RTX velocities represented in the new coordinate system
        /// </summary>
        public double RTXVelY { get; internal set; }

        /// <summary>
        /// The z component of the RTX velocities represented in the new coordinate system
        /// </summary>
        public double RTXVelZ { get; internal set; }

        /// <summary>
        /// The geoid undulation
        /// </summary>
        public double GeoidUndulation { get; internal set; }

        /// <summary>
        /// Whether transformed coordinates exist
        /// </summary>
        public bool HasTransformedCoordinates { get; internal set; }

        /// <summary>
        /// Whether RTX velocities exist
        /// </summary>
        public bool HasRTXVelocities { get; internal set; }

        /// <summary>
        /// Whether a target reference frame exists
        /// </summary>
        public bool HasReferenceSystem { get; internal set; }

        /// <summary>
        /// Whether a geoid undulation exists
        /// </summary>
        public bool HasGeoidUndulation { get; internal set; }

        /// <summary>
        /// Whether a source reference exists
        /// </summary>
        public bool HasSourceReference { get; internal set; }

        /// <summary>
        /// The reported error
        /// </summary>
        public TDDMivimextionError Error { get; internal set; }
    }
}
