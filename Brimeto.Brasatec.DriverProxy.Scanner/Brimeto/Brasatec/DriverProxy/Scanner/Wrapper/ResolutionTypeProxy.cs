namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper
{
	/// <summary>
	/// The method used to determine the distance between points.
	/// </summary>
	public enum ResolutionTypeProxy
	{
		/// <summary>
		/// Angular spacing: returns a raw sampling angle and step size.
		/// </summary>
		ResolutionType_Angular = 0,

		/// <summary>
		/// Spatial spacing: calculates the 3D distance between points.
		/// </summary>
		ResolutionType_Spatial = 1,

		/// <summary>
		/// Preset angles: returns a raw sampling angle and step size.
		/// </summary>
		ResolutionType_PresetAngles = 2,

		/// <summary>
		/// Preset spatial: calculates the 3D distance between points.
		/// </summary>
		ResolutionType_PresetSpatials = 3,

		/// <summary>
		/// Time based: calculates distance based upon scan speed and scanner frequency.
		/// </summary>
		ResolutionType_TimeBased = 4,

		/// <summary>
		/// Speed based: calculates distance based upon scan resolution and scanner speed.
		/// </summary>
		ResolutionType_Speed = 5,

		/// <summary>
		/// Preset speed: calculates distance based upon preset scan speed.
		/// </summary>
		ResolutionType_PresetSpeed = 6,

	}
}
