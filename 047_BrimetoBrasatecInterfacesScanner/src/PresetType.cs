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
        SuperFine
    }
}
