using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    /// <summary>
    /// The Wi-Fi parameters of a sensor, read or written as one set.
    /// </summary>
    public class WifiSettings
    {
        private readonly List<IWifiParameter> parameters;

        public WifiSettings(IEnumerable<IWifiParameter> parameters)
        {
            if (parameters == null)
                throw new ArgumentNullException("parameters");
            this.parameters = parameters.ToList();
        }

        public IEnumerable<IWifiParameter> Parameters
        {
            get { return parameters.AsReadOnly(); }
        }
    }
}
