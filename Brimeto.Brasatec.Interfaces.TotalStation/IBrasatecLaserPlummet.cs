using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecLaserPlummet : IBrasatecInterface
    {
        IAsyncResult BeginGetBrightness(AsyncCallback callback);

        IAsyncResult BeginGetBrightness(AsyncCallback callback, Object state);

        IAsyncResult BeginSetBrightness(int brightness, AsyncCallback callback);

        IAsyncResult BeginSetBrightness(int brightness, AsyncCallback callback, Object state);

        int EndGetBrightness(IAsyncResult asyncResult);

        void EndSetBrightness(IAsyncResult asyncResult);

        int GetBrightness();

        void SetBrightness(int brightness);
    }
}
