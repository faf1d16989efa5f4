using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Describes a driver; the class named by a driver's SensorDriverAttribute implements it.
    /// </summary>
    public interface IDriverInformation
    {
        Guid UniqueId { get; }

        string DisplayName { get; }

        string Version { get; }

        string Copyright { get; }

        string LicenseName { get; }
    }
}
