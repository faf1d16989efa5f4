/*
 * Passes diagnostic name/value settings to the proxy. Set turns each value into a string and
 * writes it under the given name. The class keeps no local copy of these settings, so
 * UpdateFromProxy has nothing to refresh.
 */
using System;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class DiagnosticConnectionParameter : IConnectionParameterDiagnosticSettings, IConnectionParameter,
        IProxyObjectHolder<IConnectionParameterProxy>
    {
        private readonly IConnectionParameterProxy _proxyObject;

        public DiagnosticConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            _proxyObject = proxyObject;
        }

        public IConnectionParameterProxy ProxyObject => _proxyObject;

        public void UpdateFromProxy()
        {
        }

        public ConnectionParameterType Type => ConnectionParameterType.Diagnostic;


        public void Set(string parameter, object value)
        {
            // A null value throws here, because ToString is called on it.
            IConnectionParameterProxy.getDiagnosticSettings(ProxyObject).set(parameter, value.ToString());
        }
    }
}
