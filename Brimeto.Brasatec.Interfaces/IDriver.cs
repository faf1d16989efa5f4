using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// A sensor driver: creates and removes the sensors it serves.
    /// </summary>
    public interface IDriver : IDisposable
    {
        IApplicationLicense License { get; }

        string LicenseName { get; }

        IDriverInformation Information { get; }

        ISensor CreateSensor();

        void RemoveSensor(ISensor sensor);
    }
}
