using System;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.Interfaces.Gnss.SessionInfo
{
    public interface IBrasatecSessionInfo : IBrasatecInterface
    {
        void DeleteSession(ILogSessionName sessionName);
        IAsyncResult BeginDeleteSession(ILogSessionName sessionName, AsyncCallback callback, object state);
        IAsyncResult BeginDeleteSession(ILogSessionName sessionName, AsyncCallback callback);
        void EndDeleteSession(IAsyncResult asyncResult);
        SessionListContainer ReadSessionList();
        IAsyncResult BeginReadSessionList(AsyncCallback callback, object state);
        IAsyncResult BeginReadSessionList(AsyncCallback callback);
        SessionListContainer EndReadSessionList(IAsyncResult asyncResult);
    }
}
