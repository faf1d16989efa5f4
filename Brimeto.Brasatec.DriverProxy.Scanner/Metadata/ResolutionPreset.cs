/*
 * Exposes a preset-angle scan resolution backed by a proxy object. Preset-type reads and writes go
 * through the proxy's preset value set and are translated by a two-way enum table. The sub-level
 * is kept only in this object.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;

namespace Metadata
{
	internal class ResolutionPreset : ResolutionAngularAdapter, IResolutionPreset, IScanResolution, IEquatable<IScanResolution>
	{
		/// <summary>
		/// Pairs each public preset type with its proxy counterpart. The getter and the enumerator
		/// look up in one direction and the setter in the other, so only these four pairs can be
		/// translated.
		/// </summary>
		private class PresetTypeMap : MappingTable<PresetTypeMap, PresetType, PresetTypeProxy>
		{
			protected override void Fill()
			{
				Add(PresetType.Coarse, PresetTypeProxy.PresetType_Coarse);
				Add(PresetType.Standard, PresetTypeProxy.PresetType_Standard);
				Add(PresetType.Fine, PresetTypeProxy.PresetType_Fine);
				Add(PresetType.SuperFine, PresetTypeProxy.PresetType_SuperFine);
			}
		}

		/// <summary>
		/// A one-element array, so the supported sub-level list holds the single value 0.
		/// </summary>
		private IEnumerable<int> listSupportedSubLevel = new int[1];

		/// <summary>
		/// Stored only here; setting SubLevel never reaches the proxy.
		/// </summary>
		private int subLevel;

		public ResolutionPreset(IScanResolutionProxy proxyObject)
			: base(proxyObject)
		{
		}

		public override ResolutionType ResolutionType => ResolutionType.PresetAngles;

		public IEnumerable<PresetType> ListSupportedPresetTypes
		{
			get
			{
				// The iterator body runs lazily, so the proxy is queried each time the sequence is
				// enumerated.
				PresetTypeVector supportedPresetTypes = ValueSet.listSupportedPresetTypes();
				foreach (PresetTypeProxy value in supportedPresetTypes)
				{
					yield return PresetTypeMap.Map.MapValueToKey(value);
				}
			}
		}

		public IEnumerable<int> ListSupportedSubLevel => listSupportedSubLevel;

		public int SubLevel
		{
			get
			{
				return subLevel;
			}
			set
			{
				subLevel = value;
			}
		}

		/// <summary>
		/// Fetched again from the proxy object on every access rather than cached.
		/// </summary>
		private IResolutionPresetProxy ValueSet => IScanResolutionProxy.getResolutionPreset(base.ProxyObject);

		public PresetType PresetType
		{
			get
			{
				return PresetTypeMap.Map.MapValueToKey(ValueSet.getPresetType());
			}
			set
			{
				ValueSet.setPresetType(PresetTypeMap.Map.MapKeyToValue(value));
			}
		}

		bool IEquatable<IScanResolution>.Equals(IScanResolution other)
		{
			// The cheap type check runs first; preset type and base state are compared only when
			// the types match.
			if (other.ResolutionType != ResolutionType)
			{
				return false;
			}
			IResolutionPreset resolutionPreset;
			// A resolution of the same type that is not an IResolutionPreset counts as unequal.
			if ((resolutionPreset = (other as IResolutionPreset)) == null || resolutionPreset.PresetType != PresetType)
			{
				return false;
			}
			return base.Equals(other);
		}
	}
}
