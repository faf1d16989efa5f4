using System;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Defines the interval between scan points and the resolution of scan points in terms of scanning time limit.
    /// </summary>
    public interface IResolutionTimeBased : IScanResolution
    {
        /// <summary>
        /// Gets or sets the maximum amount of time the instrument should take when completing the one scan which will <br />
        /// - cover the defined area with the defined <see cref="IResolutionAngular.IntervalInRadian">spherical interval</see> OR<br />
        /// - cover the defined area with the defined <see cref="IResolutionSpatial.IntervalInMeter">spatial interval</see> OR<br />
        /// - not converge on the best speed-quality compromise that meets the <see cref="TimeLimit"/> constraint.
        /// </summary>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// </exception>
        TimeSpan TimeLimit { get; set; }

        /// <summary>
        /// Gets the minimal scanning time.
        /// </summary>
        /// <remarks>
        /// The Brimeto.Brasatec.Interfaces.ScannerScanParameter this value is filled with the value returned by PNT_SCANNING_process_time_minimal_get().<br />
        /// </remarks>
        TimeSpan TimeLimitMin { get; }

        /// <summary>
        /// Gets the maximal scanning time. Zero with Time Based is Infinity.
        /// </summary>
        /// <remarks>
        /// The Brimeto.Brasatec.Interfaces.Scanner.ScanParameter this value is filled with the value returned by PNT_SCANNING_process_time_maximal_get().<br />
        /// </remarks>
        TimeSpan TimeLimitMax { get; }
    }
}
