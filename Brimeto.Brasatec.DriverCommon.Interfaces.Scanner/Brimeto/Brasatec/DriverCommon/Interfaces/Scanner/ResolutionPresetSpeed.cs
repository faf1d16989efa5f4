/*
 * Speed resolution whose frequency and vertical speed come from a named preset. Setting PresetType
 * calls the supplied lookup and writes Item1 to Frequency and Item2 to VerticalSpeed through the
 * validating base setters. The base bounds are the defaults, 0 to 100 for both, so a lookup
 * returning (150, 1) throws ArgumentOutOfRangeException and PresetType keeps its old value. The
 * sub-level list is fixed to 0.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Scanner
{
	using System;
	using System.Collections.Generic;
	using Brimeto.Brasatec;
	using Brimeto.Brasatec.Interfaces.Scanner;

	public class ResolutionPresetSpeed : ResolutionSpeed, IResolutionPreset, IScanResolution, IEquatable<IScanResolution>
	{
		private IEnumerable<PresetType> _supportedPresetTypes;

		private IEnumerable<int> _supportedSubLevel;

		private PresetType _presetType;

		private int _subLevel;

		private Func<PresetType, Tuple<double, double>> _getPresetSpeed;

		public ResolutionPresetSpeed(PresetType presetType, IEnumerable<PresetType> supportedPresets, Func<PresetType, Tuple<double, double>> getPresetSpeed)
		{
			this._supportedPresetTypes = supportedPresets;
			this._supportedSubLevel = new int[]{0};
			this._subLevel = 0;
			this._getPresetSpeed = getPresetSpeed;
			// This runs the setter, so the preset values of the first preset must already lie
			// within the base bounds.
			PresetType = presetType;
		}

		public override ResolutionType ResolutionType
		{
			get {
				return ResolutionType.resolutionPresetSpeed;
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
				Tuple<double, double> frequencyAndVerticalSpeed = this._getPresetSpeed(value);
				this.Frequency = frequencyAndVerticalSpeed.Item1;
				// If this throws, the Frequency written just above is not rolled back.
				this.VerticalSpeed = frequencyAndVerticalSpeed.Item2;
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
			// Both the resolution type and the preset must match before the base class compares
			// frequency and vertical speed.
			if (!(other is IResolutionPreset) || (other as IResolutionPreset).PresetType != this.PresetType)
			{
				return false;
			}
			return base.Equals(other);
		}
	}
}
