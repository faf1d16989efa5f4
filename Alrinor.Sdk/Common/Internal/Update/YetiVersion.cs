namespace Alrinor.Sdk.Common.Internal.Update
{
    /// <summary>
    /// Serial number and software version of one part of a Yeti device.
    /// </summary>
    internal class YetiVersion
    {
        internal YetiVersion(string serial, string version)
        {
            Serial = serial;
            Version = version;
        }

        internal string Serial { get; }

        internal string Version { get; }

        public override string ToString()
        {
            return $"serial {Serial}, version {Version}";
        }
    }

    /// <summary>
    /// Brand, id and the app and FTA versions of a Yeti device.
    /// </summary>
    internal class YetiVersionInfo
    {
        internal YetiVersionInfo(string brand, string id, YetiVersion app, YetiVersion fta)
        {
            Brand = brand;
            Id = id;
            App = app;
            Fta = fta;
        }

        internal string Brand { get; }

        internal string Id { get; }

        internal YetiVersion App { get; }

        internal YetiVersion Fta { get; }

        public override string ToString()
        {
            return $"{Brand} {Id}: app {App}, fta {Fta}";
        }
    }
}
