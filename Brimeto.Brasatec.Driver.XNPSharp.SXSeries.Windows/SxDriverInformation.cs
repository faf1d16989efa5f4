using System;
using System.Diagnostics.CodeAnalysis;
using Brimeto.Brasatec;

namespace DeviceMessages
{
    /// <summary>
    /// Information about the SxSeries driver
    /// </summary>
    [SuppressMessage("Microsoft.Naming", "CA1707:IdentifiersShouldNotContainUnderscores", Justification = "Disable because of Migration")]
    internal class SxDriverInformation : IDriverInformation
    {
        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SxDriverInformation()
        {
            // -- do nothing --
        }
        #endregion

        /// <see cref="IDriverInformation.UniqueId"/>
        public Guid UniqueId
        {
            // A new Guid is parsed from the same literal on each read; the results compare equal,
            // so callers can rely on UniqueId staying stable.
            get { return new Guid("3E1DE8DF-79BC-4a77-A03E-E6EB705DF67E"); }
        }

        /// <see cref="IDriverInformation.DisplayName"/>
        public string DisplayName
        {
            
            get { return "Brimeto SX-Series Driver"; }
        }

        /// <see cref="IDriverInformation.Version"/>
        public string Version
        {
            get
            {
                return "2022.0.387.25086";
            }
        }

        /// <see cref="IDriverInformation.Copyright"/>
        public string Copyright
        {
            get { return "Copyright (c) 2020, Brimeto Inc."; }
        }

        /// <see cref="IDriverInformation.LicenseName"/>
        public string LicenseName
        {
            get { return "BrimetoSXSeries"; }
        }
    }
}
