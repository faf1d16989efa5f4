namespace DriverMetadata
{
    using Brimeto.Brasatec;

    class DriverInformation : IDriverInformation
    {
        public System.Guid UniqueId
        {
            // Parsed anew on every get, yet the value never changes, so callers always see one
            // stable identifier.
            get { return new System.Guid("129F642D-0A53-410B-9208-502B0483C99A"); }
        }

        public string DisplayName
        {
            get { return @"Brimeto Focus 30 Proxy Driver"; }
        }

        public string Version
        {
            get { return ProductConstants.Version; }
        }

        public string Copyright
        {
            get { return ProductConstants.Copyright; }
        }

        public string LicenseName
        {
            get { return "SpectraPrecisionFOCUS30"; }
        }
    }
}
