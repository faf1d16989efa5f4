/*
 * Adds preset handling to the inherited speed resolution of a scan resolution proxy. Preset types
 * are translated in both directions through the nested PresetTypeMap, and the preset is read from
 * and written to the proxy's preset part. Sub-levels are never taken from the proxy. Equality
 * requires a matching resolution type and preset type before deferring to the base comparison.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;

namespace Metadata
{
    class ScanResolutionAdapter : SpeedResolution, IResolutionPreset, IScanResolution, IEquatable<IScanResolution>
    {
        /// <summary>
        /// new int[1] holds a single element of value 0, so 0 is the only sub-level listed.
        /// </summary>
        private IEnumerable<int> _supportedSubLevels = new int[1];

        private int _emptySubLevel = 0;

        public ScanResolutionAdapter(IScanResolutionProxy proxyObject)
            : base(proxyObject)
        {
        }

        public override ResolutionType ResolutionType => ResolutionType.PresetSpeed;

        public IEnumerable<PresetType> ListSupportedPresetTypes
        {
            get
            {
                // Because this is an iterator, the proxy is only queried when enumeration starts,
                // and it is queried again on each new enumeration.
                var vector = ResolutionPreset.listSupportedPresetTypes();
                foreach (var element in vector)
                    yield return PresetTypeMap.Map.MapValueToKey(element);
            }
        }

        private IResolutionPresetProxy ResolutionPreset => IScanResolutionProxy.getResolutionPreset(this.ProxyObject);

        public PresetType PresetType
        {
            get { return PresetTypeMap.Map.MapValueToKey(this.ResolutionPreset.getPresetType()); }
            set { this.ResolutionPreset.setPresetType(PresetTypeMap.Map.MapKeyToValue(value)); }
        }

        public IEnumerable<int> ListSupportedSubLevel { get { return _supportedSubLevels; } }

        /// <summary>
        /// Stored only in this object; setting it never reaches the proxy, and any value is
        /// accepted.
        /// </summary>
        public int SubLevel { get { return _emptySubLevel; } set { _emptySubLevel = value; } }

        bool IEquatable<IScanResolution>.Equals(IScanResolution other)
        {
            if (other.ResolutionType != this.ResolutionType)
            {
                return false;
            }
            // A candidate that is not an IResolutionPreset is unequal even when the resolution
            // types match.
            if (!(other is IResolutionPreset) || (other as IResolutionPreset).PresetType != this.PresetType)
            {
                return false;
            }
            return base.Equals(other);
        }

        private class PresetTypeMap : MappingTable<PresetTypeMap, PresetType, PresetTypeProxy>
        {
            public PresetTypeMap()
            {
            }

            protected override void Fill()
            {
                // Four pairs, one for each preset type; both directions of mapping use this table.
                Add(PresetType.Coarse, PresetTypeProxy.PresetType_Coarse);
                Add(PresetType.Standard, PresetTypeProxy.PresetType_Standard);
                Add(PresetType.Fine, PresetTypeProxy.PresetType_Fine);
                Add(PresetType.SuperFine, PresetTypeProxy.PresetType_SuperFine);
            }
        }
    }
}
