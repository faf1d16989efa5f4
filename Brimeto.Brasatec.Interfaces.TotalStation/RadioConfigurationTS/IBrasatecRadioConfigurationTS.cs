using Brimeto.Brasatec.Interfaces.TotalStation;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS
{
    public interface IBrasatecRadioConfigurationTS : IBrasatecInterface
    {
        IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback);

        IAsyncResult BeginGetRadioConfiguration(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationTS radioConfiguration, AsyncCallback asyncCallback);

        IAsyncResult BeginSetRadioConfiguration(IRadioConfigurationTS radioConfiguration, AsyncCallback asyncCallback, object state);

        IRadioConfigurationTS CreateRadioConfiguration(RadioMode mode);

        IRadioConfigurationTS EndGetRadioConfiguration(IAsyncResult asyncResult);

        void EndSetRadioConfiguration(IAsyncResult asyncResult);

        IRadioConfigurationTS GetRadioConfiguration();

        bool IsSupported(RadioMode mode);

        IEnumerable<RadioMode> ListSupportedRadioModes();

        void SetRadioConfiguration(IRadioConfigurationTS radioConfiguration);
    }
}
