namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>
    /// Defines the type of preset.
    /// </summary>
    public enum PresetType
    {
        /// <summary>
        /// Coarse resolution.
        /// </summary>
        Coarse,

        /// <summary>
        /// Standard resolution.
        /// </summary>
        Standard,

        /// <summary>
        /// Fine resolution.
        /// </summary>
        Fine,

        /// <summary>
        /// Super fine resolution.
        /// </summary>
        SuperFine,

        /// <summary>Other names callers use for the four levels above.</summary>
        SmallPreset = Coarse,
        Low = Coarse,
        MediumPreset = Standard,
        Default = Standard,
        HighPreset = Fine,
        High = Fine,
        SuperHighPreset = SuperFine,
        Highest = SuperFine
    }
}
