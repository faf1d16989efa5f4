using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.RtkInitialization
{
    public interface IBrasatecRtkInitialization : IBrasatecInterface
    {
        void Reset();
        IAsyncResult BeginReset(AsyncCallback callback, object state);
        IAsyncResult BeginReset(AsyncCallback callback);
        void EndReset(IAsyncResult asyncResult);
    }
}
