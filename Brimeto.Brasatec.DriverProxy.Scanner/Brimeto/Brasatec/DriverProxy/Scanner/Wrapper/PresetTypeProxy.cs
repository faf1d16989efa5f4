namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper
{
	/// <summary>
	/// Preset scan resolutions.
	/// </summary>
	public enum PresetTypeProxy
	{
		/// <summary>
		/// Very coarse scan resolution.
		/// </summary>
		PresetType_Coarse = 0,

		/// <summary>
		/// Standard scan resolution.
		/// </summary>
		PresetType_Standard = 1,

		/// <summary>
		/// Fine scan resolution.
		/// </summary>
		PresetType_Fine = 2,

		/// <summary>
		/// Very fine scan resolution.
		/// </summary>
		PresetType_SuperFine = 3,

	}
}
