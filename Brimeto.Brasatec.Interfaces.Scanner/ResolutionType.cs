namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>
    /// Defines the way to scan.
    /// </summary>
    public enum ResolutionType
    {
        /// <summary>
        /// Angular resolution (spherical interval).
        /// </summary>
        Angular,

        /// <summary>
        /// Spatial resolution (point spacing).
        /// </summary>
        Spatial,

        /// <summary>
        /// Preset angles resolution.
        /// </summary>
        PresetAngles,

        /// <summary>
        /// Preset spatials resolution.
        /// </summary>
        PresetSpatials,

        /// <summary>
        /// Time-based resolution.
        /// </summary>
        TimeBased,

        /// <summary>
        /// Speed resolution.
        /// </summary>
        Speed,

        /// <summary>
        /// Preset speed resolution.
        /// </summary>
        PresetSpeed,

        Preset,

        ResolutionCustomPresetType,

        ResolutionSmartPreset,

        /// <summary>Other names callers use for the types above.</summary>
        resolutionAngular = Angular,
        resolutionSpatial = Spatial,
        resolutionPresetAngular = PresetAngles,
        resolutionSpeed = Speed,
        resolutionPresetSpeed = PresetSpeed,
        PRESET = Preset
    }
}
