using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.SensorName
{
    public interface IBrasatecSensorName : IBrasatecInterface
    {
        IAsyncResult BeginGetSensorName(AsyncCallback callback);

        IAsyncResult BeginGetSensorName(AsyncCallback callback, object state);

        IAsyncResult BeginSetSensorName(string sensorName, AsyncCallback callback);

        IAsyncResult BeginSetSensorName(string sensorName, AsyncCallback callback, object state);

        string EndGetSensorName(IAsyncResult asyncResult);

        void EndSetSensorName(IAsyncResult asyncResult);

        string GetSensorName();

        void SetSensorName(string sensorName);
    }
}
