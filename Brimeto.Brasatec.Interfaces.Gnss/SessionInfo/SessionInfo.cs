using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.Interfaces.Gnss.SessionInfo
{
    /// <summary>The logging sessions stored on the receiver, one information container each.</summary>
    public class SessionListContainer
    {
        public SessionListContainer(IEnumerable<ILogInfoContainer> sessions)
        {
            Sessions = sessions;
        }

        public IEnumerable<ILogInfoContainer> Sessions { get; private set; }
    }
}
