/*
 * Wraps a log parameter proxy as a file parameter whose path and name stay in step with that
 * proxy. Construction and UpdateFromProxy copy both values from the proxy into the base
 * properties, and each setter stores the value locally and then forwards it to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class LogFileParameterAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog.LogFileParameter, IProxyObjectHolder<ILogParameterProxy>
    {
        public LogFileParameterAdapter(ILogParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // Must come after the assignment above, because the pull reads the proxy through
            // ProxyObject.
            UpdateFromProxy();
        }

        public override string FilePath
        {
            get => base.FilePath;
            set
            {
                base.FilePath = value;
                // A null path stays null in the base but reaches the proxy as an empty string.
                LogFileParameterProxy.setFilePath(value != null ? value : string.Empty);
            }
        }

        public override string FileName
        {
            get => base.FileName;
            set
            {
                base.FileName = value;
                LogFileParameterProxy.setFileName(value != null ? value : string.Empty);
            }

        }

        private ILogFileParameterProxy LogFileParameterProxy => ILogParameterProxy.getLogFileParameter(ProxyObject);

        public ILogParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Assigns the base properties directly so a refresh does not send the values back to
            // the proxy.
            base.FilePath = LogFileParameterProxy.getFilePath();
            base.FileName = LogFileParameterProxy.getFileName();
        }
    }
}
