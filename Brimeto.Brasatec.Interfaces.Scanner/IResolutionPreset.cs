using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Defines the pre-set interval between scan points and the resolution of scan points in terms of pre-set categories that are supported on the instrument.
    /// </summary>
    /// <remarks>
    /// When the instrument is scanning using pre-set resolution, the resolution/interval between points can be described by selecting a target <see cref="PresetType"/> or a pre-selected scan setting applicable to the instrument AND a <see cref="SubLevel"/>.<br />
    /// Pre-set resolution enables a broader set of use cases and we do not need to define each and every possible angular, spatial, or speed value in the API.<br />
    /// Pre-set schemes can be optimized in the firmware for different use cases along with the hardware spec.<br />
    /// Changing the pre-set category or publishing new ones can be done in firmware without needing to update the API layer.
    /// </remarks>
    public interface IResolutionPreset : IScanResolution
    {
        /// <summary>
        /// Gets the list of the <see cref="PresetType"/>s supported.
        /// </summary>
        IEnumerable<PresetType> ListSupportedPresetTypes { get; }

        /// <summary>
        /// Gets or sets the <see cref="PresetType"/>.
        /// </summary>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// </exception>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="value"/> is either not <c>null</c> nor one of those within the list returned from <see cref="ListSupportedPresetTypes"/>.
        /// </exception>
        /// <exception cref="InvalidOperationException">
        /// <paramref name="value"/> is not <c>null</c> but <see cref="SubLevel"/> is.
        /// </exception>
        PresetType PresetType { get; set; }

        /// <summary>
        /// Gets the list of the sub levels supported.
        /// The lists that are returned need not be consecutive; check the list before setting <see cref="SubLevel"/>.
        /// </summary>
        /// <remarks>
        /// A <see cref="SubLevel"/> can be optimized per device to optimize the target acquisition success per device.
        /// </remarks>
        IEnumerable<int> ListSupportedSubLevel { get; }

        /// <summary>
        /// Gets or sets the target acquisition sub level.
        /// </summary>
        /// <remarks>
        /// When only <see cref="SubLevel"/> is set, the Brimeto.Brasatec.Interfaces.Scanner.ScanRange.Spheroidal.PresetResolution.BRASATEC_MANAGE_RESOLUTION_STANDARD pre-set is assumed.
        /// </remarks>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// </exception>
        /// <exception cref="ArgumentOutOfRangeException">
        /// <paramref name="value"/> is not <c>null</c> and the value is not present in the return list from <see cref="ListSupportedSubLevel"/>.
        /// </exception>
        /// <exception cref="InvalidOperationException">
        /// <paramref name="value"/> is not <c>null</c> but <see cref="PresetType"/> is.
        /// </exception>
        int SubLevel { get; set; }
    }
}
