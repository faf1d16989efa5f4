using System;
using Brimeto.Brasatec;

namespace DriverMetadata
{
    class DriverInformation : IDriverInformation
    {
        public Guid UniqueId
        {
            // Each get parses a new Guid from the same literal, so callers always see an equal
            // value.
            get { return new Guid("7F8CC6EC-9CF5-463B-83ED-371238C88E66"); }
        }

        public string DisplayName
        {
            get { return "Brimeto BIMRobotic Proxy Driver"; }
        }

        public string Version
        {
            get { return ProductInfo.FileVersion; }
        }

        public string Copyright
        {
            get { return ProductInfo.Copyright; }
        }

        public string LicenseName
        {
            get { return "BIMRobotic"; }
        }
    }
}   // end namespace
