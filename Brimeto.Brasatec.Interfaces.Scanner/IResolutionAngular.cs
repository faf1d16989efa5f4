using System;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Describes the interval between scan points and the resolution of scan points in terms of angular spacing.
    /// </summary>
    /// <remarks>
    /// The Brimeto Precision SDK defines the angular resolution in <see cref="IntervalInRadian"/>.
    /// If the <see cref="IntervalInRadian"/> is changed by the SDK during a scan process,
    /// the BRASATEC interface will return this information back to the user application.
    /// </remarks>
    public interface IResolutionAngular : IScanResolution
    {
        /// <summary>
        /// Gets or sets the interval between the scan points in terms of angular spacing. Use radians, with 2*pi radians corresponding to 360 degrees.
        /// </summary>
        /// <remarks>
        /// User may want to set a specific value for this. But it is not always guaranteed to be achieved. 
        /// Please look at the value after you have made the API call to set the value. 
        /// If the target is not reliably found by the device, the value you have set may be larger than the desired one you set. 
        /// </remarks>
        /// <exception cref="ArgumentNullException">
        /// <paramref name="value"/> is <c>null</c>.
        /// </exception>
        SphericalAngles IntervalInRadian { get; set; }
        
        /// <summary>
        /// Gets the minimum angular resolution (in terms of angular spacing) as defined by the Brimeto Precision SDK. This is the point spacing.
        /// This value is dictated by the instrument model and instrument model hardware.
        /// </summary>
        SphericalAngles ResolutionMin { get; }

        /// <summary>
        /// Gets the maximum angular resolution (in terms of angular spacing) as defined by the Brimeto Precision SDK. This is the point spacing.
        /// This value is dictated by the instrument model and instrument model hardware.
        /// </summary>
        SphericalAngles ResolutionMax { get; }
    }
}
