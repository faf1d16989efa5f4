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

        public WifiSettings()
        {
            this.parameters = new List<IWifiParameter>();
        }

        public WifiSettings(IEnumerable<IWifiParameter> parameters)
        {
            if (parameters == null)
                throw new ArgumentNullException("parameters");
            this.parameters = parameters.ToList();
        }

        /// <summary>
        /// The parameters of the set; a driver that reads the settings adds them one by one.
        /// </summary>
        public IList<IWifiParameter> Parameters
        {
            get { return parameters; }
        }
    }
}
