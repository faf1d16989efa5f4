namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.SessionInfo
{
    using System;
    using Brimeto.Brasatec.Interfaces.Gnss.SessionInfo;
    using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

    /// <summary>
    /// Base implementation of brasatec session info interface.
    /// </summary>
    public abstract class BrasatecSessionInfoBase : IBrasatecSessionInfo
    {
        #region Implementations of Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo

        /// <summary>
        /// Get interface type.
        /// </summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get
            {
                return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.SessionInfo;
            }
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.DeleteSession"/>
        /// </summary>
        /// <param name="sessionName"></param>
        public abstract void DeleteSession(ILogSessionName sessionName);

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.BeginDeleteSession"/>
        /// </summary>
        /// <param name="sessionName"></param>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDeleteSession(ILogSessionName sessionName, AsyncCallback callback, object state)
        {
            // Wraps the abstract DeleteSession for the Begin/End pattern; any failure is rethrown
            // from EndDeleteSession.
            return AsyncHelper.BeginMethod<ILogSessionName>(this.DeleteSession, sessionName, callback, state);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.BeginDeleteSession(ILogSessionName,System.AsyncCallback)"/>
        /// </summary>
        /// <param name="sessionName"></param>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDeleteSession(ILogSessionName sessionName, AsyncCallback callback)
        {
            // Overload without a state object; passes null on to the full overload.
            return this.BeginDeleteSession(sessionName, callback, null);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.EndDeleteSession"/>
        /// </summary>
        /// <param name="asyncResult"></param>
        public virtual void EndDeleteSession(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.ReadSessionList"/>
        /// </summary>
        /// <returns></returns>
        public abstract SessionListContainer ReadSessionList();

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.BeginReadSessionList"/>
        /// </summary>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginReadSessionList(AsyncCallback callback, object state)
        {
            // Wraps the synchronous ReadSessionList; its result is returned from
            // EndReadSessionList.
            return AsyncHelper.BeginMethod<SessionListContainer>(this.ReadSessionList, callback, state);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.BeginReadSessionList(System.AsyncCallback)"/>
        /// </summary>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginReadSessionList(AsyncCallback callback)
        {
            return this.BeginReadSessionList(callback, null);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.SessionInfo.IBrasatecSessionInfo.EndReadSessionList"/>
        /// </summary>
        /// <param name="asyncResult"></param>
        /// <returns></returns>
        public virtual SessionListContainer EndReadSessionList(IAsyncResult asyncResult)
        {
            // Blocks until the list has been read and returns it, or rethrows the failure from
            // ReadSessionList.
            return AsyncHelper.EndMethod<SessionListContainer>(asyncResult);
        }

        #endregion
    }
}
