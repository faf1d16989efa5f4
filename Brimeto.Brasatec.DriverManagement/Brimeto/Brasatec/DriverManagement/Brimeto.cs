using System;

namespace Brimeto.Brasatec.DriverManagement
{
	/// <summary>
	/// Provides the version number of this sdk
	/// </summary>
	public static class DriverVersion
	{
		/// <summary>
		/// Version of the portable API
		/// </summary>
		public static string SdkVersion
        {
            // The version is a fixed literal and does not come from the assembly metadata.
            get
            {
                return "2022.0.387.25086";
            }
        }
    }

    /// <summary>
    /// Exception thrown when driver binaries contain problems
    /// </summary>
    public class InvalidDriverException : Exception
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="InvalidDriverException"/> class.
        /// </summary>
        public InvalidDriverException() : base() { }
        /// <summary>
        /// Initializes a new instance of the <see cref="InvalidDriverException"/> class.
        /// </summary>
        /// <param name="message">The message.</param>
        public InvalidDriverException(string message) : base(message) { }
        /// <summary>
        /// Initializes a new instance of the <see cref="InvalidDriverException"/> class.
        /// </summary>
        /// <param name="message">The message.</param>
        /// <param name="inner">The inner exception.</param>
        public InvalidDriverException(string message, Exception inner) : base(message, inner) { }
    }

    /// <summary>
    /// Provides details of the software that is using a driver
    /// </summary>
    public class IsvDetails : IIsvDetails
    {
        /// <summary>
        /// IsvDetails associated with the Brimeto driver
        /// </summary>
        public static readonly IIsvDetails Developer = new IsvDetails("Brimeto Survey", "00000000-0000-0000-0000-000000000000");

        /// <summary>
        /// Initializes a new instance of the <see cref="IsvDetails" /> class.
        /// </summary>
        /// <param name="isvName">Name of the software.</param>
        /// <param name="applicationId">Application identifier.</param>
        public IsvDetails(string isvName, string applicationId)
        {
            // Neither argument is checked, so null values are stored as given.
            IsvName = isvName;
            ApplicationId = applicationId;
        }

	    /// <summary>
	    /// If present indicates the user of the driver.  This is relevant if the calling device driver supports either GNSS device interface or GNSS firmware updating.
	    /// </summary>
	    public string IsvName { get; private set; }

	    /// <summary>
	    /// Brimeto assigned application identifier used for licensing.
        /// </summary>
        public string ApplicationId { get; private set; }
	}
}
