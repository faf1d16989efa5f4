using System;
using Brimeto.Brasatec;

namespace CalibrationHosting
{
    internal class DriverInformation : IDriverInformation
    {
        public Guid UniqueId
        {
            // A new Guid is parsed on each read, and all results compare equal.
            get { return new Guid("417B2C75-BAB1-42b8-B20C-876DBE1903EC"); }
        }

        public string DisplayName
        {
            get { return "Brimeto Mock Total Station"; }
        }

        public string Version
        {
            get { return "2022.0.387.25086"; }
        }

        public string Copyright
        {
            get { return "Copyright (c) 2020, Brimeto Inc."; }
        }

        public string LicenseName
        {
            get { return "BrimetoMockTS"; }
        }
    }
}
