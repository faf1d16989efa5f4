using System;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Describes the interval between scan points and the resolution of scan points in terms of spatial distance.
    /// </summary>
    /// <remarks>
    /// Depending on the instrument, the Brimeto.Brasatec.Interfaces.InstrumentProperties manager will return 
    /// either the <see cref="IResolutionSpatial.ResolutionMin"/> filled with the exact minimum spatial interval defined by the Brimeto.Brasatec.Interfaces.Scanner.ScanRange.Cartesian, 
    /// or the <see cref="IResolutionSpatial.ResolutionMin"/> filled with the maximum density scan resolution defined by Brimeto's point 
    /// and filled with the density angle for maximum density in <see cref="IResolutionSpatial.ResolutionMax"/>.
    /// </remarks>
    public interface IResolutionSpatial : IScanResolution
    {
        /// <summary>
        /// Gets or sets the interval between the scan points in terms of spatial distance. Use meter.
        /// </summary>
        /// <remarks>
        /// User may want to set a specific value for this. But it is not always guaranteed to be achieved. 
        /// Please look at the value after you have made the API call to set the value. 
        /// If the target is not reliably found by the instrument, 
        /// the value you have set may be larger than the desired one you set. 
        /// </remarks>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// </exception>
        double IntervalInMeter { get; set; }

        /// <summary>
        /// Gets the minimum spatial resolution as defined by the Brimeto Precision SDK. This is the point spacing.
        /// This value is dictated by the instrument model and instrument model hardware.
        /// </summary>
        double ResolutionMin { get; }

        /// <summary>
        /// Gets the maximum spatial resolution as defined by the Brimeto Precision SDK. This is the point spacing.
        /// This value is dictated by the instrument model and instrument model hardware.
        /// </summary>
        double ResolutionMax { get; }
    }
}
