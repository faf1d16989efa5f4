using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecReticle : IBrasatecInterface
    {
        IAsyncResult BeginGetReticleBrightness(AsyncCallback callback);

        IAsyncResult BeginGetReticleBrightness(AsyncCallback callback, Object state);

        IAsyncResult BeginSetReticleBrightness(int level, AsyncCallback callback);

        IAsyncResult BeginSetReticleBrightness(int level, AsyncCallback callback, Object state);

        int EndGetReticleBrightness(IAsyncResult asyncResult);

        void EndSetReticleBrightness(IAsyncResult asyncResult);

        int GetReticleBrightness();

        void SetReticleBrightness(int level);
    }
}
