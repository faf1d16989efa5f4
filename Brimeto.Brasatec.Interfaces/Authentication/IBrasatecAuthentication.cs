using System;

namespace Brimeto.Brasatec.Interfaces.Authentication
{
    public interface IBrasatecAuthentication : IBrasatecInterface
    {
        IAsyncResult BeginGetAuthenticationPin(AsyncCallback asyncCallback);

        IAsyncResult BeginGetAuthenticationPin(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginGetAuthenticationPuk(AsyncCallback asyncCallback);

        IAsyncResult BeginGetAuthenticationPuk(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginSetAuthenticationPin(string pin, AsyncCallback asyncCallback);

        IAsyncResult BeginSetAuthenticationPin(string pin, AsyncCallback asyncCallback, object state);

        string EndGetAuthenticationPin(IAsyncResult asyncResult);

        string EndGetAuthenticationPuk(IAsyncResult asyncResult);

        void EndSetAuthenticationPin(IAsyncResult asyncResult);

        string GetAuthenticationPin();

        string GetAuthenticationPuk();

        void SetAuthenticationPin(string pin);
    }
}
