using System;

namespace Brimeto.Brasatec.DriverManagement
{
    /// <summary>
    /// Provides association of driver with TLS
    /// </summary>
    public class TLSCredentials : IIsvDetails
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TLSCredentials" /> class.
        /// </summary>
        /// <param name="brimetoId">The brimeto identifier.</param>
        /// <param name="applicationId">Application identifier.</param>
        /// <param name="packageName">Software package name.</param>
        /// <param name="fingerprints">The fingerprints.</param>
        public TLSCredentials(string brimetoId, string applicationId, string packageName, string[] fingerprints)
        {
            // The fingerprints array is stored by reference, so later changes the caller makes to
            // it show through Fingerprints.
            BrimetoId = brimetoId;
            ApplicationId = applicationId;
            PackageName = packageName;
            Fingerprints = fingerprints;
        }

        private string[] _fingerprints;
        private string _packageName;

        /// <summary>
        /// Hash keys associated with the software authorized to use the credentials.
        /// </summary>
        public string[] Fingerprints
        {
            get { return _fingerprints; }
            private set { _fingerprints = value; }
        }

        /// <summary>
        /// A descriptive package name associated with the software authorized to use the credentials.
        /// </summary>
        public string PackageName
        {
            get { return _packageName; }
            private set { _packageName = value; }
        }

        /// <summary>
        /// Application identifier.
        /// </summary>
        public string ApplicationId { get; private set; }

	    /// <summary>
        /// Brimeto Identification Number
        /// </summary>
        public string BrimetoId { get; set; }

        /// <summary>
        /// Always thrown if accessed
        /// </summary>
        /// <exception cref="InvalidOperationException"></exception>
        public string IsvName
        {
            // This type satisfies IIsvDetails without a name, so any caller that reads IsvName
            // through the interface must not be given a TLSCredentials.
            get { throw new InvalidOperationException(); }
        }
    }
}
