using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Gnss.Antenna
{
    public interface IAntenna
    {
        AntennaType Type { get; }
        double TrueAntennaHeight { get; }
        AntennaHeightConfiguration HeightConfiguration { get; set; }
        IEnumerable<MeasurementMethod> ListSupportedMeasurementMethods();
    }

    public interface IAntennaExternal : IAntenna
    {
        int ID { get; set; }
        string SerialNumber { get; set; }
    }

    public interface IAntennaInternal : IAntenna
    {
        int ID { get; }
        string SerialNumber { get; }
    }

    public interface IBrasatecAntenna : IBrasatecInterface
    {
        IEnumerable<AntennaType> ListSupportedAntennaTypes();
        IAntenna GetAntenna(AntennaType type);
        void SetAntenna(IAntenna antenna);
        IAsyncResult BeginGetAntenna(AntennaType type, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginGetAntenna(AntennaType type, AsyncCallback asyncCallback);
        IAntenna EndGetAntenna(IAsyncResult asyncResult);
        IAsyncResult BeginSetAntenna(IAntenna antenna, AsyncCallback asyncCallback, object state);
        IAsyncResult BeginSetAntenna(IAntenna antenna, AsyncCallback asyncCallback);
        void EndSetAntenna(IAsyncResult asyncResult);
        bool IsSupported(AntennaType type);
    }
}
