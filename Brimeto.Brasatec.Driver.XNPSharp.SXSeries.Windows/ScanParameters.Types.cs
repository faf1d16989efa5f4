using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Scanner;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace DeviceMessages
{
    internal partial class ScanParameters
    {
        private static readonly PresetType[] supportedPresets =
        {
            PresetType.SmallPreset, PresetType.MediumPreset, PresetType.HighPreset, PresetType.SuperHighPreset
        };

        /// <summary>
        /// The frames CreateScanFrame builds.
        /// </summary>
        public IEnumerable<FrameType> ListAllFrameTypes()
        {
            yield return FrameType.Rectangular;
            yield return FrameType.RectangularComplementary;
            yield return FrameType.Polygonal;
            yield return FrameType.HalfSphere;
            yield return FrameType.Spherical;
            yield return FrameType.Ring;
            yield return FrameType.Planar;
        }

        /// <summary>
        /// Both resolution types of the sensor are angular presets (Small to SuperHigh, see
        /// _getResolutionCustom), starting at the medium one.
        /// </summary>
        public IScanResolution CreateScanResolution(ResolutionType resolutionType)
        {
            if (!ListAllScanResolutionTypes().Contains(resolutionType))
            {
                throw new ArgumentException("Resolution type not supported.");
            }

            return new ResolutionPresetAngular(PresetType.MediumPreset, supportedPresets, _getResolutionCustom);
        }
    }
}
