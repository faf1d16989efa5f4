using System;

namespace Brimeto.Brasatec.Interfaces
{
    public interface IBrasatecTemperature : IBrasatecInterface
    {
        IAsyncResult BeginGetTemperature(AsyncCallback callback);

        IAsyncResult BeginGetTemperature(AsyncCallback callback, object state);

        double EndGetTemperature(IAsyncResult asyncResult);

        double GetTemperature();
    }
}
