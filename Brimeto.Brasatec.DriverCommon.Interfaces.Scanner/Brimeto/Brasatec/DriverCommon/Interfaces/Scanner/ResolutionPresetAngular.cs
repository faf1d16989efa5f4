/*
 * Angular resolution whose bounds come from a named preset. Setting PresetType calls the supplied
 * lookup, which must return an array with the minimum at index 0 and the maximum at index 1. It
 * then resets the current interval to that maximum. The sub-level list is fixed to the single
 * value 1. Equality also requires the same resolution type and preset before the intervals are
 * compared through the base class.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	using System;
	using System.Collections.Generic;
	using Brimeto.Brasatec;
	using Brimeto.Brasatec.Interfaces.Scanner;

	public class ResolutionPresetAngular : ResolutionAngular, IResolutionPreset, IScanResolution, IEquatable<IScanResolution>
	{
		private IEnumerable<PresetType> _supportedPresetTypes;

		private IEnumerable<int> _supportedSubLevel;

		private PresetType _presetType;

		private int _subLevel;

		private Func<PresetType, SphericalAngles[]> _getPresetAngular;

		public ResolutionPresetAngular(PresetType presetType, IEnumerable<PresetType> suppportedPresets, Func<PresetType, SphericalAngles[]> getPresetAngular)
		{
			this._supportedPresetTypes = suppportedPresets;
			this._supportedSubLevel = new int[]{1};
			this._subLevel = 1;
			this._getPresetAngular = getPresetAngular;
			// This is assigned last because the setter invokes _getPresetAngular, which must
			// already be stored.
			PresetType = presetType;
		}

		public override ResolutionType ResolutionType
		{
			get {
				return ResolutionType.resolutionPresetAngular;
			}
		}

		public IEnumerable<PresetType> ListSupportedPresetTypes
		{
			get {
				return this._supportedPresetTypes;
			}
		}

		public PresetType PresetType
		{
			get {
				return this._presetType;
			}
			set {
				SphericalAngles[] minMaxresol = this._getPresetAngular(value);
				this._resolutionMin = minMaxresol[0];
				this._resolutionMax = minMaxresol[1];
				// The interval is written straight to the field, so it skips the IntervalInRadian
				// range check.
				this._resolution = minMaxresol[1];
				this._presetType = value;
			}
		}

		public IEnumerable<int> ListSupportedSubLevel
		{
			get {
				return this._supportedSubLevel;
			}
		}

		public int SubLevel
		{
			get {
				return this._subLevel;
			}
			set {
				// The value is not checked against ListSupportedSubLevel.
				this._subLevel = value;
			}
		}

		public bool Equals(IScanResolution other)
		{
			if (other.ResolutionType != this.ResolutionType)
			{
				return false;
			}
			// Any non-preset resolution fails here, even one with an identical interval.
			if (!(other is IResolutionPreset) || (other as IResolutionPreset).PresetType != this.PresetType)
			{
				return false;
			}
			return base.Equals(other);
		}
	}
}
