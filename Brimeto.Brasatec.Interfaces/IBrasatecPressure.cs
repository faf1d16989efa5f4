using System;

namespace Brimeto.Brasatec.Interfaces
{
    public interface IBrasatecPressure : IBrasatecInterface
    {
        IAsyncResult BeginGetPressure(AsyncCallback callback);

        IAsyncResult BeginGetPressure(AsyncCallback callback, object state);

        double EndGetPressure(IAsyncResult asyncResult);

        double GetPressure();
    }
}
